' Draws a page of ruled tables onto a caller-supplied Graphics in millimetre units: a title box,
' then tables of required values, floor-area factors and wall amounts, stacked down the page. The
' fields _currentY, _startY and _bottomOffset act as a shared layout cursor. Each table records
' where it starts and where its caption row ends, adds rows by moving _currentY, and draws its
' borders and column separators last, once the bottom is known. SharedState.Kaidate decides how
' many indexed rows appear, and check boxes read live from My.Forms.maincad can blank the values
' of the index-2 and index-1 rows. Any runtime error jumps to a handler that prints one large
' silver message instead.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws everything through aa and sets aa.PageUnit to Millimeter without restoring it, so the
    ''' caller's Graphics stays in millimetres afterwards. _currentY, _startY, _bottomOffset and
    ''' _currentText are not locals. They keep the last table's positions and the last printed
    ''' string after the method returns, and each section below overwrites them in order. All
    ''' horizontal positions are offsets from SharedState.PLeft inside a band 180 mm wide, and the
    ''' layout starts at SharedState.PTop.
    ''' </summary>
    Private Sub DrawRequiredStrengthPage(aa As Graphics)

        Dim g As Graphics = aa

        ' Holds the x, y, width and height of the grey title band in elements 1 to 4. ReDim
        ' rectValues(4) creates elements 0 to 4, and element 0 is never used.
        Dim rectValues() As Single
        Dim printFont As Font 'フォント名と大きさ
        Dim fontSize As Single
        Dim fillBrush As SolidBrush
        ' RGB builds an OLE colour value and ColorTranslator.FromOle turns it into a .NET Color,
        ' here black. This one pen draws every line on the page, and its Width switches between
        ' 0.3 for outer borders and 0.1 for inner rules; with millimetre page units these are pen
        ' widths in millimetres.
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' The brush starts black, but it is only used to fill the title band after being
        ' recoloured grey. All text is drawn with Brushes.Black rather than this brush.
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        ' This 9 pt font exists mainly so the later Dispose calls have an object to release; both
        ' title branches dispose it and create a larger font before drawing any text.
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        '文字列の幅の取得用
        Dim sf As StringFormat = New StringFormat()
        ' x and y are the top-left corner passed to each DrawString call. After PageUnit is set
        ' they are millimetres measured from the page origin.
        Dim x As Single, y As Single

        ReDim rectValues(4)

        ' From here on, any runtime error (for example a bad array index or a failed Format)
        ' abandons the layout and jumps to ERR_PRINT_MSG. Anything already drawn stays on the page
        ' under the error message.
        On Error GoTo ERR_PRINT_MSG

        'mm単位で座標指定する。
        g.PageUnit = GraphicsUnit.Millimeter

        '表(タイトル)
        If SharedState.HokokusyoBango = 2 Then
            ' When HokokusyoBango is 2 the title is a plain 12 pt line of text between two
            ' horizontal rules, left-aligned 5 mm in, with no fill and no side borders. Any other
            ' value gets the grey, boxed, centred 16 pt title in the Else branch.
            linePen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontSize = 12
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.jdb
            ' MeasureString is given a layout width of 5000 so the title never wraps, and its
            ' height is used to centre the text vertically. y = _currentY + 5 − height/2 puts the
            ' text's middle 5 mm below the top rule, the midpoint of the 10 mm band that ends at
            ' the rule drawn below.
            Dim sizef As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 5
            y = _currentY + 5 - sizef.Height / 2

            '文字の印刷
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' Both title branches advance exactly 10 mm, so the tables below start at the same
            ' place whichever title style was used.
            _currentY = _currentY + 10

            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            linePen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            ' The brush is recoloured to a light grey (208, 208, 208) before the fill. The fill is
            ' drawn before the rules and the text so that it does not cover them.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))

            rectValues(1) = SharedState.PLeft
            rectValues(2) = _currentY
            rectValues(3) = 180
            rectValues(4) = 10

            ' Fills PLeft..PLeft+180 horizontally and _currentY.._currentY+10 vertically, matching
            ' the band that the rules and side lines below enclose.
            g.FillRectangle(fillBrush, rectValues(1), rectValues(2), rectValues(3), rectValues(4))

            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fontSize = 16
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.jdc
            Dim sizef As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            ' Centres the title horizontally in the 180 mm band: the left edge is the band's left
            ' plus half the space left over. For example, a title measuring 60 mm wide gets x =
            ' PLeft + (180 − 60) / 2 = PLeft + 60, so it ends at PLeft + 120.
            x = SharedState.PLeft + ((180 - sizef.Width) / 2)
            y = _currentY + 5 - sizef.Height / 2

            '文字の印刷
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentY = _currentY + 10

            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The left and right sides run from _startY, captured at the top rule, to the new
            ' _currentY. Only this branch closes the box; the HokokusyoBango = 2 title has top and
            ' bottom rules only.
            g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If

        fontSize = 9
        ' Every font change disposes the old Font before creating the new one, so only one Font
        ' object is alive at a time. The 9 pt font set here is used for every table cell that
        ' follows.
        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        'タイトル
        linePen.Width = 0.3
        ' The first table starts 5 mm below the title. _startY marks its top rule, so the outer
        ' vertical borders drawn after the last row reach back up to here.
        _currentY = _currentY + 5
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Single-line rows follow a fixed pattern: move 3.5 mm to the row's midline, centre the
        ' text on it with y = midline − height/2, then move another 3.5 mm and draw the bottom
        ' rule. Each such row is therefore 7 mm tall.
        _currentY = _currentY + 3.5
        _currentText = Messages.jdd
        Dim sizef12 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        ' Centres the caption on the band's midpoint, PLeft + 90. A caption 30 mm wide starts at
        ' PLeft + 75.
        x = SharedState.PLeft + 90 - sizef12.Width / 2
        y = _currentY - sizef12.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentY = _currentY + 3.5
        ' _bottomOffset records the rule under the caption. The inner column separators of this
        ' table start here, so the caption row stays one undivided cell across the full width.
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3.5
        ' The first header line's text at column centre 40 is chosen by YaneSyurui (0, 1 or 2).
        ' The same YaneSyurui value also picks the labels of every value row further down.
        If SharedState.YaneSyurui = 0 Then
            _currentText = Messages.jde
        ElseIf SharedState.YaneSyurui = 1 Then
            _currentText = Messages.jdf
        ElseIf SharedState.YaneSyurui = 2 Then
            _currentText = Messages.jdg
        End If

        Dim sizef13 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 40 - sizef13.Width / 2
        y = _currentY - sizef13.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The second header line is 4 mm below the first. The label column at centre 10 and the
        ' second column at centre 40 print here, with a further line for column 40 another 4 mm
        ' down.
        _currentY = _currentY + 4
        _currentText = Messages.iqj
        Dim sizef14 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef14.Width / 2
        y = _currentY - sizef14.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.hyg
        Dim sizef15 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 40 - sizef15.Width / 2
        y = _currentY - sizef15.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdh
        Dim sizef16 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 40 - sizef16.Width / 2
        ' This third line of the column-40 heading sits at _currentY + 4 without moving the
        ' cursor, so the heading stacks three lines while the other columns use one.
        y = _currentY + 4 - sizef16.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdi
        Dim sizef17 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        ' These headings are centred at 67.5, 82.5, 97.5, 112.5, 127.5 and 142.5. Each is the
        ' middle of a 15 mm column between the separators drawn later at 60, 75, 90, 105, 120, 135
        ' and 150.
        x = SharedState.PLeft + 67.5 - sizef17.Width / 2
        y = _currentY - sizef17.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdj
        Dim sizef18 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 82.5 - sizef18.Width / 2
        y = _currentY - sizef18.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdk
        Dim sizef19 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 97.5 - sizef19.Width / 2
        y = _currentY - sizef19.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdl
        Dim sizef20 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 112.5 - sizef20.Width / 2
        y = _currentY - sizef20.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdm
        Dim sizef21 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 127.5 - sizef21.Width / 2
        y = _currentY - sizef21.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdn
        Dim sizef22 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 142.5 - sizef22.Width / 2
        y = _currentY - sizef22.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdo
        Dim sizef23 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 165 - sizef23.Width / 2
        ' The last column's heading is two lines centred at 165, midway between the separator at
        ' 150 and the right border at 180. Its lines sit 2 mm above and 2 mm below the cursor so
        ' that together they are centred on it.
        y = _currentY - 2 - sizef23.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdh
        Dim sizef24 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 165 - sizef24.Width / 2
        y = _currentY + 2 - sizef24.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        linePen.Width = 0.1
        ' Closes the header with a thin rule. The header is 3.5 + 4 + 6 = 13.5 mm deep below the
        ' caption rule, which gives room for the three-line heading at column 40.
        _currentY = _currentY + 6
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Kaidate sets which value rows follow. With 0 only the hpy row is printed. With 1 the hqa
        ' row comes first. With any other value the hqc row, then hqa, then hpy are printed, top
        ' to bottom.
        If SharedState.Kaidate = 0 Then

        Else
            If SharedState.Kaidate = 1 Then

            Else

                ' The hqc row shows HituyoTK(6) and HituyoTAK(3), and is printed only when Kaidate
                ' is neither 0 nor 1.
                _currentY = _currentY + 3.5
                _currentText = Messages.hqc
                Dim sizef25 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 10 - sizef25.Width / 2
                y = _currentY - sizef25.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' Whichever value row ends up topmost takes its label from the set ipk/jdp/jdq,
                ' indexed by YaneSyurui. That is why the same set reappears for hqa when Kaidate
                ' is 1 and for hpy when Kaidate is 0.
                If SharedState.YaneSyurui = 0 Then
                    _currentText = Messages.ipk
                ElseIf SharedState.YaneSyurui = 1 Then
                    _currentText = Messages.jdp
                ElseIf SharedState.YaneSyurui = 2 Then
                    _currentText = Messages.jdq
                End If
                Dim sizef26 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 40 - sizef26.Width / 2
                y = _currentY - sizef26.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' HituyoTK(n) is always placed in the column centred at 52.5 + 15·n: n = 6 gives
                ' 142.5. Each TK index therefore has its own column, and which columns are filled
                ' depends only on which rows are printed.
                _currentText = Format(SharedState.HituyoTK(6), Messages.ieo)
                Dim sizef27 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 142.5 - sizef27.Width / 2
                y = _currentY - sizef27.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' The right-hand column at 165 always holds a HituyoTAK value. Index 3 goes in the
                ' hqc row, 2 in hqa and 1 in hpy.
                _currentText = Format(SharedState.HituyoTAK(3), Messages.ieo)
                Dim sizef28 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 165 - sizef28.Width / 2
                y = _currentY - sizef28.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                linePen.Width = 0.1
                _currentY = _currentY + 3.5
                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            End If
            ' The hqa row is printed for any Kaidate other than 0. When Kaidate is 1 it is the top
            ' value row, and when Kaidate is 2 it is the second.
            _currentY = _currentY + 3.5
            _currentText = Messages.hqa
            Dim sizef29 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 10 - sizef29.Width / 2
            y = _currentY - sizef29.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' The label set shifts with the row's position: as the top row (Kaidate 1) it uses
            ' ipk/jdp/jdq, and as the second row (Kaidate 2) it uses jdr/jds/jdt.
            If SharedState.Kaidate = 1 Then
                If SharedState.YaneSyurui = 0 Then
                    _currentText = Messages.ipk
                ElseIf SharedState.YaneSyurui = 1 Then
                    _currentText = Messages.jdp
                ElseIf SharedState.YaneSyurui = 2 Then
                    _currentText = Messages.jdq
                End If
            ElseIf SharedState.Kaidate = 2 Then
                If SharedState.YaneSyurui = 0 Then
                    _currentText = Messages.jdr
                ElseIf SharedState.YaneSyurui = 1 Then
                    _currentText = Messages.jds
                ElseIf SharedState.YaneSyurui = 2 Then
                    _currentText = Messages.jdt
                End If
            End If
            Dim sizef30 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 40 - sizef30.Width / 2
            y = _currentY - sizef30.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' With Kaidate = 1 this row fills only the 82.5 column with HituyoTK(2). With Kaidate
            ' = 2 it fills 112.5 and 127.5 with HituyoTK(4) and HituyoTK(5), following the 52.5 +
            ' 15·n rule.
            If SharedState.Kaidate = 1 Then

                _currentText = Format(SharedState.HituyoTK(2), Messages.ieo)
                Dim sizef31 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 82.5 - sizef31.Width / 2
                y = _currentY - sizef31.Height / 2
                '文字の印刷
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ElseIf SharedState.Kaidate = 2 Then

                _currentText = Format(SharedState.HituyoTK(4), Messages.ieo)
                Dim sizef32 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 112.5 - sizef32.Width / 2
                y = _currentY - sizef32.Height / 2
                '文字の印刷
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HituyoTK(5), Messages.ieo)
                Dim sizef33 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 127.5 - sizef33.Width / 2
                y = _currentY - sizef33.Height / 2
                '文字の印刷
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            ' HituyoTAK(2) is printed for every Kaidate that reaches this block; only the TK cells
            ' differ.
            _currentText = Format(SharedState.HituyoTAK(2), Messages.ieo)
            Dim sizef34 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 165 - sizef34.Width / 2
            y = _currentY - sizef34.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            linePen.Width = 0.1
            _currentY = _currentY + 3.5
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        End If

        ' The hpy row is printed for every Kaidate value and is always the last value row of this
        ' table.
        _currentY = _currentY + 3.5

        _currentText = Messages.hpy
        Dim sizef35 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef35.Width / 2
        y = _currentY - sizef35.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The label again depends on position: ipk/jdp/jdq when hpy is the only row (Kaidate 0),
        ' jdr/jds/jdt when it is second (Kaidate 1), and jdu/jdv/jdw when it is third (Kaidate 2).
        If SharedState.Kaidate = 0 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.ipk
            ElseIf SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdp
            ElseIf SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdq
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.jdr
            ElseIf SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jds
            ElseIf SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdt
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.jdu
            ElseIf SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdv
            ElseIf SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdw
            End If
        End If
        Dim sizef36 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 40 - sizef36.Width / 2
        y = _currentY - sizef36.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' hpy shows HituyoTK(1) at 67.5 when Kaidate is 1 and HituyoTK(3) at 97.5 when Kaidate is
        ' 2. With Kaidate 0 neither test passes, and this row's TK columns stay empty.
        If SharedState.Kaidate = 1 Then
            _currentText = Format(SharedState.HituyoTK(1), Messages.ieo)
            Dim sizef37 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 67.5 - sizef37.Width / 2
            y = _currentY - sizef37.Height / 2
            '文字の印刷
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If

        If SharedState.Kaidate = 2 Then

            _currentText = Format(SharedState.HituyoTK(3), Messages.ieo)
            Dim sizef38 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 97.5 - sizef38.Width / 2
            y = _currentY - sizef38.Height / 2
            '文字の印刷
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        _currentText = Format(SharedState.HituyoTAK(1), Messages.ieo)
        Dim sizef39 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 165 - sizef39.Width / 2
        y = _currentY - sizef39.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The closing rule, outer borders and separators have to come after every row, because
        ' they run down to the final _currentY and the number of rows varies with Kaidate.
        linePen.Width = 0.3
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The outer borders span from _startY, the table's top rule, so they also enclose the
        ' caption row.
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' The inner separators run from _bottomOffset, not _startY, so the caption row is not
        ' split. They divide the label column (0–20), the wide column (20–60), six 15 mm columns
        ' (60–150) and the last column (150–180).
        g.DrawLine(linePen, SharedState.PLeft + 20, _bottomOffset, SharedState.PLeft + 20, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 60, _bottomOffset, SharedState.PLeft + 60, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 75, _bottomOffset, SharedState.PLeft + 75, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 90, _bottomOffset, SharedState.PLeft + 90, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 105, _bottomOffset, SharedState.PLeft + 105, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 120, _bottomOffset, SharedState.PLeft + 120, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 135, _bottomOffset, SharedState.PLeft + 135, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 150, _bottomOffset, SharedState.PLeft + 150, _currentY)
        ' The single-row area table appears only when Kaidate is not 0. For Kaidate 0 the page
        ' moves straight on to the next table.
        If SharedState.Kaidate = 0 Then

        Else
            ' This table starts 3 mm below the one above and is a single 7 mm row. _startY is
            ' reset so its borders do not reach back into the previous table.
            linePen.Width = 0.3
            _currentY = _currentY + 3
            _startY = _currentY
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 3.5
            _currentText = Messages.jdx
            Dim sizef40 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 10 - sizef40.Width / 2
            y = _currentY - sizef40.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' TyokuYukaMensekiChk picks the area source: TyokuYukaMenseki when it is True,
            ' SumYukaMenseki otherwise. The same rule applies wherever an area value is printed
            ' below.
            If SharedState.TyokuYukaMensekiChk = True Then
                ' The cell is one composed string: area of index 2, the jdy text, area of index 1,
                ' the jdz text, then RoofFactor1, each number formatted with the ieo pattern. It
                ' is left-aligned at PLeft + 25 rather than centred.
                _currentText = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo) & Messages.jdy & Format(SharedState.TyokuYukaMenseki(1), Messages.ieo) & Messages.jdz & Format(SharedState.RoofFactor1, Messages.ieo)
            Else
                _currentText = Format(SharedState.SumYukaMenseki(2), Messages.ieo) & Messages.jdy & Format(SharedState.SumYukaMenseki(1), Messages.ieo) & Messages.jdz & Format(SharedState.RoofFactor1, Messages.ieo)
            End If
            x = SharedState.PLeft + 25
            ' The label's measured height is reused to centre the composed string vertically; both
            ' use the same 9 pt font on a single line.
            y = _currentY - sizef40.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' When Kaidate is neither 0 nor 1, the right half of the row gets a second label
            ' centred at 100 and a second composed string. That string pairs index 3 with index 2
            ' and uses RoofFactor2, and starts at PLeft + 125.
            If SharedState.Kaidate = 1 Then

            Else
                _currentText = Messages.jea
                Dim sizef41 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 100 - sizef41.Width / 2
                y = _currentY - sizef41.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                If SharedState.TyokuYukaMensekiChk = True Then
                    _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo) & Messages.jdy & Format(SharedState.TyokuYukaMenseki(2), Messages.ieo) & Messages.jdz & Format(SharedState.RoofFactor2, Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(3), Messages.ieo) & Messages.jdy & Format(SharedState.SumYukaMenseki(2), Messages.ieo) & Messages.jdz & Format(SharedState.RoofFactor2, Messages.ieo)
                End If
                x = SharedState.PLeft + 125
                y = _currentY - sizef41.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If

            linePen.Width = 0.3
            _currentY = _currentY + 3.5
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
            linePen.Width = 0.1
            ' Separators at 20, 90 and 120 divide the row into left label, left formula, right
            ' label and right formula. They are drawn for every Kaidate that reaches here, even
            ' when the right half is empty.
            g.DrawLine(linePen, SharedState.PLeft + 20, _startY, SharedState.PLeft + 20, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 120, _startY, SharedState.PLeft + 120, _currentY)
        End If
        linePen.Width = 0.3
        ' The second main table starts 10 mm below whatever was drawn last. It has no caption row,
        ' so its separators later run from _startY.
        _currentY = _currentY + 10
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.iqj
        Dim sizef6 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef6.Width / 2
        y = _currentY - sizef6.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jeb
        Dim sizef62 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 30 - sizef62.Width / 2
        y = _currentY - sizef62.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdo
        Dim sizef63 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 50 - sizef63.Width / 2
        y = _currentY - sizef63.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jec
        Dim sizef64 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 70 - sizef64.Width / 2
        y = _currentY - sizef64.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jed
        Dim sizef65 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 90 - sizef65.Width / 2
        y = _currentY - sizef65.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.iip
        Dim sizef66 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 110 - sizef66.Width / 2
        y = _currentY - sizef66.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jee
        Dim sizef67 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 130 - sizef67.Width / 2
        y = _currentY - sizef67.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jef
        Dim sizef68 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 150 - sizef68.Width / 2
        y = _currentY - sizef68.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.hyg
        Dim sizef7 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 170 - sizef7.Width / 2
        y = _currentY - sizef7.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The second header line is 4.5 mm below the first. With 3.5 mm to the first midline and
        ' 3.5 mm after this one, the header is 11.5 mm deep.
        _currentY = _currentY + 4.5
        _currentText = Messages.igg
        Dim sizef71 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 30 - sizef71.Width / 2
        y = _currentY - sizef71.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jdh
        Dim sizef72 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 50 - sizef72.Width / 2
        y = _currentY - sizef72.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The 70 column repeats the jdh text drawn at 50. Because it is the same string, the width
        ' already measured in sizef72 is reused instead of measuring again.
        x = SharedState.PLeft + 70 - sizef72.Width / 2
        y = _currentY - sizef72.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jeg
        Dim sizef73 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 90 - sizef73.Width / 2
        y = _currentY - sizef73.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jeh
        Dim sizef74 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 110 - sizef74.Width / 2
        y = _currentY - sizef74.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jeh is drawn three times, under the 110, 130 and 150 headings, each centred with the
        ' single measurement from sizef74.
        x = SharedState.PLeft + 130 - sizef74.Width / 2
        y = _currentY - sizef74.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        x = SharedState.PLeft + 150 - sizef74.Width / 2
        y = _currentY - sizef74.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jei
        Dim sizef75 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 170 - sizef75.Width / 2
        y = _currentY - sizef75.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        linePen.Width = 0.1
        _currentY = _currentY + 3.5
        ' Closes the header. The value rows follow in the same top-to-bottom order as the first
        ' table: hqc (index 3), hqa (index 2), then hpy (index 1).
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' As before, Kaidate 0 prints only the hpy row, 1 adds hqa, and any other value adds both
        ' hqc and hqa.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                _currentY = _currentY + 3.5
                _currentText = Messages.hqc
                Dim sizef8 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 10 - sizef8.Width / 2
                y = _currentY - sizef8.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                If SharedState.TyokuYukaMensekiChk = True Then
                    _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(3), Messages.ieo)
                End If
                ' Left-pads the number with spaces to 10 characters before measuring. Because x is
                ' the right edge minus the full measured width, the last digit lands at PLeft + 35
                ' whatever the padding; for example "123.45" gets 4 leading spaces, and its right
                ' edge still sits 35 mm in.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef9 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                ' Right-aligns the area at 35, 15 mm short of the 40 separator, while the other
                ' numeric columns are centred on 50, 70, 90, 110, 130 and 150.
                x = SharedState.PLeft + 35 - sizef9.Width
                y = _currentY - sizef9.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HituyoTAK(3), Messages.ieo)
                Dim sizef91 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 50 - sizef91.Width / 2
                y = _currentY - sizef91.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' SekisetuTairyoku, JisinTiikiKeisu, JibanBairitu and KonKozoWarimasi are single
                ' values, not indexed. So all three value rows print the same numbers in columns
                ' 70 to 130, and only the area, TAK, 150 and 175 columns change per row.
                _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo)
                Dim sizef92 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 70 - sizef92.Width / 2
                y = _currentY - sizef92.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo)
                Dim sizef93 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 90 - sizef93.Width / 2
                y = _currentY - sizef93.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.JibanBairitu, Messages.ieo)
                Dim sizef94 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef94.Width / 2
                y = _currentY - sizef94.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo)
                Dim sizef95 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef95.Width / 2
                y = _currentY - sizef95.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                '短辺
                If SharedState.TanpenWarimasi(3) > SharedState.DfTanpenWarimasi(3) Then
                    ' Column 150 shows the larger of TanpenWarimasi(3) and DfTanpenWarimasi(3).
                    ' For example, 1.10 against 1.00 prints 1.10. When the two are equal the Else
                    ' branch prints DfTanpenWarimasi, which is the same number.
                    _currentText = Format(SharedState.TanpenWarimasi(3), Messages.ieo)
                Else
                    _currentText = Format(SharedState.DfTanpenWarimasi(3), Messages.ieo)
                End If
                Dim sizef96 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 150 - sizef96.Width / 2
                y = _currentY - sizef96.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                '必要耐力
                '------------------------------
                _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo)
                ' HituyoTairyoku is padded and right-aligned like the area column, with its right
                ' edge at PLeft + 175, 5 mm inside the right border.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '------------------------------
                Dim sizef97 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 175 - sizef97.Width
                y = _currentY - sizef97.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                linePen.Width = 0.1
                _currentY = _currentY + 3.5
                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            End If
            ' The hqa row label is printed whenever Kaidate is not 0, even when the check box
            ' below suppresses all of its values.
            _currentY = _currentY + 3.5
            _currentText = Messages.hqa
            Dim sizef1 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 10 - sizef1.Width / 2
            y = _currentY - sizef1.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' The check box on My.Forms.maincad is read at print time rather than taken
            ' from SharedState. While Check非木造割増2 is ticked, the hqa row keeps its label but all
            ' its values stay blank. The index-3 row above has no such switch.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then

                ' The index-2 row fills the same columns as the index-3 row above, in the same
                ' order, with each indexed array read at 2.
                If SharedState.TyokuYukaMensekiChk = True Then
                    _currentText = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(2), Messages.ieo)
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef93 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 35 - sizef93.Width
                y = _currentY - sizef93.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HituyoTAK(2), Messages.ieo)
                Dim sizef94 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 50 - sizef94.Width / 2
                y = _currentY - sizef94.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo)
                Dim sizef95 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 70 - sizef95.Width / 2
                y = _currentY - sizef95.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo)
                Dim sizef96 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 90 - sizef96.Width / 2
                y = _currentY - sizef96.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.JibanBairitu, Messages.ieo)
                Dim sizef97 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef97.Width / 2
                y = _currentY - sizef97.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo)
                Dim sizef98 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef98.Width / 2
                y = _currentY - sizef98.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                '短辺
                If SharedState.TanpenWarimasi(2) > SharedState.DfTanpenWarimasi(2) Then
                    _currentText = Format(SharedState.TanpenWarimasi(2), Messages.ieo)
                Else
                    _currentText = Format(SharedState.DfTanpenWarimasi(2), Messages.ieo)
                End If
                Dim sizef99 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 150 - sizef99.Width / 2
                y = _currentY - sizef99.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                '必要耐力
                '-----------------------------
                _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '-----------------------------
                Dim sizef101 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 175 - sizef101.Width
                y = _currentY - sizef101.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            linePen.Width = 0.1
            _currentY = _currentY + 3.5
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        End If
        _currentY = _currentY + 3.5
        _currentText = Messages.hpy
        Dim sizef10 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef10.Width / 2
        y = _currentY - sizef10.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Check非木造割増1 controls the index-1 row the same way Check非木造割増2 controls index 2. When it
        ' is ticked, the hpy label is printed but the row's cells are left blank.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then

            If SharedState.TyokuYukaMensekiChk = True Then
                _currentText = Format(SharedState.TyokuYukaMenseki(1), Messages.ieo)
            Else
                _currentText = Format(SharedState.SumYukaMenseki(1), Messages.ieo)
            End If
            ' Same padding and right alignment at 35 as the rows above. The three area cells line
            ' up on their last digit however many digits each value has.
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef11 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 35 - sizef11.Width
            y = _currentY - sizef11.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.HituyoTAK(1), Messages.ieo)
            Dim sizef111 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 50 - sizef111.Width / 2
            y = _currentY - sizef111.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo)
            Dim sizef112 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 70 - sizef112.Width / 2
            y = _currentY - sizef112.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo)
            Dim sizef113 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 90 - sizef113.Width / 2
            y = _currentY - sizef113.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.JibanBairitu, Messages.ieo)
            Dim sizef114 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 110 - sizef114.Width / 2
            y = _currentY - sizef114.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo)
            Dim sizef115 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 130 - sizef115.Width / 2
            y = _currentY - sizef115.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            '短辺
            If SharedState.TanpenWarimasi(1) > SharedState.DfTanpenWarimasi(1) Then
                _currentText = Format(SharedState.TanpenWarimasi(1), Messages.ieo)
            Else
                _currentText = Format(SharedState.DfTanpenWarimasi(1), Messages.ieo)
            End If
            Dim sizef116 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 150 - sizef116.Width / 2
            y = _currentY - sizef116.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            '必要耐力
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef117 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 175 - sizef117.Width
            y = _currentY - sizef117.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If

        linePen.Width = 0.3
        _currentY = _currentY + 3.5
        ' Closes the table with a heavy rule once the last row is known. The outer borders below
        ' reach up to the _startY captured at the table's top rule.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' Eight separators at 20 mm intervals (20 to 160) divide the table into nine 20 mm columns
        ' whose centres, 10 to 170, match the header text. They start at _startY because this
        ' table has no caption row to leave whole.
        g.DrawLine(linePen, SharedState.PLeft + 20, _startY, SharedState.PLeft + 20, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 40, _startY, SharedState.PLeft + 40, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 80, _startY, SharedState.PLeft + 80, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 100, _startY, SharedState.PLeft + 100, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 120, _startY, SharedState.PLeft + 120, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 140, _startY, SharedState.PLeft + 140, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)

        ' When Kouzoutai is greater than 1, a note is placed just under this table: 1.5 selects
        ' jej and 1.25 selects jek. The note is right-aligned to the right border (x = PLeft + 180
        ' − width) and centred 3 mm below the closing rule. It does not move _currentY; the 13 mm
        ' gap before the next table leaves room for it.
        If SharedState.Kouzoutai > 1 Then
            If SharedState.Kouzoutai = 1.5 Then
                _currentText = Messages.jej
            End If
            If SharedState.Kouzoutai = 1.25 Then
                _currentText = Messages.jek
            End If
            Dim sizef941 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 180 - sizef941.Width
            y = _currentY + 3 - sizef941.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        linePen.Width = 0.3
        ' The third table starts 13 mm below the previous one and, like the first table, opens
        ' with a caption row centred at 90.
        _currentY = _currentY + 13
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.jel
        Dim sizef10ba As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 90 - sizef10ba.Width / 2
        y = _currentY - sizef10ba.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' _bottomOffset is reset to the rule under this caption before the header is drawn, so
        ' this table's separators skip its own caption row, not the first table's.
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.iqj
        Dim sizef10a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef10a.Width / 2
        y = _currentY - sizef10a.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jem
        Dim sizef10ab As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 30 - sizef10ab.Width / 2
        y = _currentY - sizef10ab.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jen
        Dim sizef10b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 50 - sizef10b.Width / 2
        y = _currentY - sizef10b.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' TaiShindanKOHO decides the heading of the 70 column: 1 or 3 selects jeo (and jev on the
        ' next line), any other value jep (and jew). The value rows below use the same test to
        ' choose which amount goes in columns 55 and 75.
        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            _currentText = Messages.jeo
            Dim sizef10c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 70 - sizef10c.Width / 2
            y = _currentY - sizef10c.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Else
            _currentText = Messages.jep
            Dim sizef10c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 70 - sizef10c.Width / 2
            y = _currentY - sizef10c.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        _currentText = Messages.jeq
        Dim sizef49 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 90 - sizef49.Width / 2
        y = _currentY - sizef49.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.hzi
        Dim sizef50 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 110 - sizef50.Width / 2
        y = _currentY - sizef50.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jer
        Dim sizef51 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 130 - sizef51.Width / 2
        y = _currentY - sizef51.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jes
        Dim sizef52 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 150 - sizef52.Width / 2
        y = _currentY - sizef52.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jet
        Dim sizef53 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 170 - sizef53.Width / 2
        y = _currentY - sizef53.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        '----------
        _currentY = _currentY + 4.5
        ' Column 30 has no second header line, so the label at 50 is the first item on this line.
        _currentText = Messages.jeu
        Dim sizef54 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 50 - sizef54.Width / 2
        y = _currentY - sizef54.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            _currentText = Messages.jev
            Dim sizef34 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 70 - sizef34.Width / 2
            y = _currentY - sizef34.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Else
            _currentText = Messages.jew
            Dim sizef34 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 70 - sizef34.Width / 2
            y = _currentY - sizef34.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If

        _currentText = Messages.itk
        Dim sizef55 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 90 - sizef55.Width / 2
        y = _currentY - sizef55.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jex
        Dim sizef56 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 110 - sizef56.Width / 2
        y = _currentY - sizef56.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jey
        Dim sizef57 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 130 - sizef57.Width / 2
        y = _currentY - sizef57.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jez
        Dim sizef58 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 150 - sizef58.Width / 2
        y = _currentY - sizef58.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jfa
        Dim sizef59 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 170 - sizef59.Width / 2
        y = _currentY - sizef59.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        linePen.Width = 0.1
        _currentY = _currentY + 3.5
        ' Closes the header. Each indexed block below has two 7 mm sub-rows, hzq using the X
        ' arrays and hzo using the Y arrays, so one block is 14 mm tall.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Block selection follows Kaidate as in the other tables: index 3 only when Kaidate is
        ' neither 0 nor 1, index 2 whenever it is not 0, and index 1 always.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else

                _currentY = _currentY + 3.5
                _currentText = Messages.hqc
                Dim sizef10aba As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 10 - sizef10aba.Width / 2
                ' The block label is drawn 3.5 mm below the first sub-row's midline, the boundary
                ' between the two sub-rows, so it sits vertically centred across the whole 14 mm
                ' block.
                y = _currentY + 3.5 - sizef10aba.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)


                _currentText = Messages.hzq
                Dim sizef10ab1 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 30 - sizef10ab1.Width / 2
                y = _currentY - sizef10ab1.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' For TaiShindanKOHO 1 or 3, the 55 column shows SumKabeRyoXK(3) minus
                ' SumZatuKabeRyoXK(3) and the 75 column shows SumZatuKabeRyoXK(3). For other
                ' values, SumHasiraRyoXK takes its place. For example, a total of 12.50 with 2.30
                ' subtracted prints 10.20 and 2.30.
                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumZatuKabeRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1a.Width
                    y = _currentY - sizef1a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumZatuKabeRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef1a2.Width
                    y = _currentY - sizef1a2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    _currentText = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumHasiraRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1a.Width
                    y = _currentY - sizef1a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumHasiraRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef1a2.Width
                    y = _currentY - sizef1a2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If

                ' The 95 column shows the undivided total SumKabeRyoXK(3), so before formatting
                ' the 55 and 75 cells always add up to this value. All three are padded and
                ' right-aligned at 55, 75 and 95.
                _currentText = Format(SharedState.SumKabeRyoXK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 95 - sizef1b.Width
                y = _currentY - sizef1b.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' GoseiTeigenX and FepHensinX use the ihk format string instead of ieo.
                ' GoseiTeigenX is always read with 3 as its second index, and only the first index
                ' follows the block.
                _currentText = Format(SharedState.GoseiTeigenX(3, 3), Messages.ihk)
                Dim sizef1c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef1c.Width / 2
                y = _currentY - sizef1c.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.FepHensinX(3), Messages.ihk)
                Dim sizef1d As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef1d.Width / 2
                y = _currentY - sizef1d.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' HanteiKabeRyoXK(3) is right-aligned at 155, 5 mm inside the separator at 160,
                ' like the other padded amount columns.
                _currentText = Format(SharedState.HanteiKabeRyoXK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1e As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 155 - sizef1e.Width
                y = _currentY - sizef1e.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' The last column copies the current text of a label on the maincad form. It
                ' therefore shows whatever that label displays at print time, and no SharedState
                ' value is involved.
                _currentText = My.Forms.maincad.Label精評3階X点.Text
                Dim sizef1f As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 170 - sizef1f.Width / 2
                y = _currentY - sizef1f.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                linePen.Width = 0.1
                _currentY = _currentY + 3.5
                ' This rule between the hzq and hzo sub-rows starts at PLeft + 20, so the label
                ' column stays one cell tall enough for the centred block label.
                g.DrawLine(linePen, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)

                _currentY = _currentY + 3.5
                ' The hzo sub-row repeats the hzq layout column for column, with each X array
                ' replaced by its Y counterpart (SumKabeRyoYK, SumZatuKabeRyoYK or SumHasiraRyoYK,
                ' GoseiTeigenY, FepHensinY, HanteiKabeRyoYK and the Y label).
                _currentText = Messages.hzo
                Dim sizef10abb As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 30 - sizef10abb.Width / 2
                y = _currentY - sizef10abb.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumZatuKabeRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1c2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1c2.Width
                    y = _currentY - sizef1c2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumZatuKabeRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef2a.Width
                    y = _currentY - sizef2a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    _currentText = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumHasiraRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1c2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1c2.Width
                    y = _currentY - sizef1c2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumHasiraRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef2a.Width
                    y = _currentY - sizef2a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If

                _currentText = Format(SharedState.SumKabeRyoYK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 95 - sizef2b.Width
                y = _currentY - sizef2b.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.GoseiTeigenY(3, 3), Messages.ihk)
                Dim sizef2c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef2c.Width / 2
                y = _currentY - sizef2c.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.FepHensinY(3), Messages.ihk)
                Dim sizef2d As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef2d.Width / 2
                y = _currentY - sizef2d.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HanteiKabeRyoYK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2e As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 155 - sizef2e.Width
                y = _currentY - sizef2e.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = My.Forms.maincad.Label精評3階Y点.Text
                Dim sizef2f As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 170 - sizef2f.Width / 2
                y = _currentY - sizef2f.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                linePen.Width = 0.1
                _currentY = _currentY + 3.5
                ' A full-width rule ends the index-3 block; only the rule between its sub-rows
                ' stops short of the label column.
                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            End If

            _currentY = _currentY + 3.5
            _currentText = Messages.hqa
            Dim sizef1g As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 10 - sizef1g.Width / 2
            ' The hqa label is centred across its two sub-rows in the same way, and is printed
            ' even when Check非木造割増2 blanks the block's values.
            y = _currentY + 3.5 - sizef1g.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)


            _currentText = Messages.hzq
            Dim sizef10abd As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 30 - sizef10abd.Width / 2
            y = _currentY - sizef10abd.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' While Check非木造割増2 is ticked, both sub-rows of the index-2 block keep their hzq/hzo
            ' text but every numeric cell and the copied form label stay empty, as in the second
            ' table.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then

                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumZatuKabeRyoXK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1a.Width
                    y = _currentY - sizef1a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumZatuKabeRyoXK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef13a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef13a.Width
                    y = _currentY - sizef13a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    _currentText = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumHasiraRyoXK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef1a.Width
                    y = _currentY - sizef1a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumHasiraRyoXK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef13a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef13a.Width
                    y = _currentY - sizef13a.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If

                _currentText = Format(SharedState.SumKabeRyoXK(2), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 95 - sizef1b.Width
                y = _currentY - sizef1b.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' Only the first index of GoseiTeigenX changes to 2; the second stays 3, as in
                ' every block.
                _currentText = Format(SharedState.GoseiTeigenX(2, 3), Messages.ihk)
                Dim sizef1c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef1c.Width / 2
                y = _currentY - sizef1c.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.FepHensinX(2), Messages.ihk)
                Dim sizef1d As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef1d.Width / 2
                y = _currentY - sizef1d.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HanteiKabeRyoXK(2), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1e As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 155 - sizef1e.Width
                y = _currentY - sizef1e.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = My.Forms.maincad.Label精評2階X点.Text
                Dim sizef1f As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 170 - sizef1f.Width / 2
                y = _currentY - sizef1f.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If

            linePen.Width = 0.1
            _currentY = _currentY + 3.5
            g.DrawLine(linePen, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 3.5
            _currentText = Messages.hzo
            Dim sizef10abc As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 30 - sizef10abc.Width / 2
            y = _currentY - sizef10abc.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' The Y sub-row is gated by the same check box, so the two sub-rows of a block are
            ' always blank or filled together.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then

                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumZatuKabeRyoYK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2ea As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef2ea.Width
                    y = _currentY - sizef2ea.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumZatuKabeRyoYK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2e2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef2e2.Width
                    y = _currentY - sizef2e2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    _currentText = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumHasiraRyoYK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2ea As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 55 - sizef2ea.Width
                    y = _currentY - sizef2ea.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.SumHasiraRyoYK(2), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    Dim sizef2e2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                    x = SharedState.PLeft + 75 - sizef2e2.Width
                    y = _currentY - sizef2e2.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If


                _currentText = Format(SharedState.SumKabeRyoYK(2), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2eb As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 95 - sizef2eb.Width
                y = _currentY - sizef2eb.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.GoseiTeigenY(2, 3), Messages.ihk)
                Dim sizef2ec As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 110 - sizef2ec.Width / 2
                y = _currentY - sizef2ec.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.FepHensinY(2), Messages.ihk)
                Dim sizef2ed As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 130 - sizef2ed.Width / 2
                y = _currentY - sizef2ed.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.HanteiKabeRyoYK(2), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2ee As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 155 - sizef2ee.Width
                y = _currentY - sizef2ee.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = My.Forms.maincad.Label精評2階Y点.Text
                Dim sizef2ef As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 170 - sizef2ef.Width / 2
                y = _currentY - sizef2ef.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            linePen.Width = 0.1
            _currentY = _currentY + 3.5
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        End If


        _currentY = _currentY + 3.5
        ' The hpy block is printed for every Kaidate value and is always the last block of the
        ' page's final table.
        _currentText = Messages.hpy
        Dim sizef2Ab As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 10 - sizef2Ab.Width / 2
        y = _currentY + 3.5 - sizef2Ab.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.hzq
        Dim sizef10abAa As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 30 - sizef10abAa.Width / 2
        y = _currentY - sizef10abAa.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Check非木造割増1 blanks the index-1 values here as it does in the second table; the hpy and
        ' hzq labels are still printed.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then

            ' Same split as the upper blocks, with every array read at index 1: the Zatu amounts
            ' for TaiShindanKOHO 1 or 3, the Hasira amounts otherwise.
            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumZatuKabeRyoXK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 55 - sizef1a.Width
                y = _currentY - sizef1a.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.SumZatuKabeRyoXK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef13b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 75 - sizef13b.Width
                y = _currentY - sizef13b.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            Else

                _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumHasiraRyoXK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef1a As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 55 - sizef1a.Width
                y = _currentY - sizef1a.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.SumHasiraRyoXK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef13b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 75 - sizef13b.Width
                y = _currentY - sizef13b.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            _currentText = Format(SharedState.SumKabeRyoXK(1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef1b As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 95 - sizef1b.Width
            y = _currentY - sizef1b.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.GoseiTeigenX(1, 3), Messages.ihk)
            Dim sizef1c As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 110 - sizef1c.Width / 2
            y = _currentY - sizef1c.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.FepHensinX(1), Messages.ihk)
            Dim sizef1d As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 130 - sizef1d.Width / 2
            y = _currentY - sizef1d.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.HanteiKabeRyoXK(1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef1e As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 155 - sizef1e.Width
            y = _currentY - sizef1e.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' Copies the index-1 X label's text from maincad, so the printout matches what the
            ' form shows at that moment.
            _currentText = My.Forms.maincad.Label精評1階X点.Text
            Dim sizef1f As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 170 - sizef1f.Width / 2
            y = _currentY - sizef1f.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        linePen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3.5
        _currentText = Messages.hzo
        Dim sizef2eh As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        x = SharedState.PLeft + 30 - sizef2eh.Width / 2
        y = _currentY - sizef2eh.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then

            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumZatuKabeRyoYK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2ea As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 55 - sizef2ea.Width
                y = _currentY - sizef2ea.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.SumZatuKabeRyoYK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2ea2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 75 - sizef2ea2.Width
                y = _currentY - sizef2ea2.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Else
                _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumHasiraRyoYK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2ea As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 55 - sizef2ea.Width
                y = _currentY - sizef2ea.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                _currentText = Format(SharedState.SumHasiraRyoYK(1), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                Dim sizef2ea2 As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
                x = SharedState.PLeft + 75 - sizef2ea2.Width
                y = _currentY - sizef2ea2.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If


            _currentText = Format(SharedState.SumKabeRyoYK(1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef2eb As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 95 - sizef2eb.Width
            y = _currentY - sizef2eb.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.GoseiTeigenY(1, 3), Messages.ihk)
            Dim sizef2ec As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 110 - sizef2ec.Width / 2
            y = _currentY - sizef2ec.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.FepHensinY(1), Messages.ihk)
            Dim sizef2ed As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 130 - sizef2ed.Width / 2
            y = _currentY - sizef2ed.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.HanteiKabeRyoYK(1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim sizef2ee As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 155 - sizef2ee.Width
            y = _currentY - sizef2ee.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = My.Forms.maincad.Label精評1階Y点.Text
            Dim sizef2ef As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
            x = SharedState.PLeft + 170 - sizef2ef.Width / 2
            y = _currentY - sizef2ef.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' The heavy closing rule and the outer borders mark the end of the page's last table;
        ' _startY still holds this table's top rule from the start of the table.
        linePen.Width = 0.3
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' Separators start at _bottomOffset so the caption row is not split. They use the same 20
        ' mm grid as the second table, matching the header centres 10 to 170.
        g.DrawLine(linePen, SharedState.PLeft + 20, _bottomOffset, SharedState.PLeft + 20, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 40, _bottomOffset, SharedState.PLeft + 40, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 60, _bottomOffset, SharedState.PLeft + 60, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 80, _bottomOffset, SharedState.PLeft + 80, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 100, _bottomOffset, SharedState.PLeft + 100, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 120, _bottomOffset, SharedState.PLeft + 120, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 140, _bottomOffset, SharedState.PLeft + 140, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 160, _bottomOffset, SharedState.PLeft + 160, _currentY)

        ' Releases the GDI objects created in this method. The font in use is the 9 pt one,
        ' because every earlier font was disposed when it was replaced.
        printFont.Dispose()
        linePen.Dispose()
        fillBrush.Dispose()
        sf.Dispose()
        ' Exit Sub keeps a normal run from falling through into the error handler, which would
        ' overprint the finished page with the error message.
        Exit Sub

' Reached only through On Error GoTo. The same objects are disposed here, so both exits release
' the font, pen, brush and StringFormat.
ERR_PRINT_MSG:

        fontSize = 72
        printFont.Dispose()
        ' The previous font is disposed and replaced with a 72 pt bold font named by Messages.ә
        ' for the error text.
        printFont = New Font(Messages.ә, fontSize, FontStyle.Bold)
        _currentText = Messages.iqx
        Dim sizefErr As SizeF = g.MeasureString(_currentText, printFont, 5000, sf)
        ' The message is centred horizontally on an absolute 105 mm rather than on PLeft + 90. Its
        ' middle is 140 mm below PTop, and Brushes.Silver draws it in grey over whatever part of
        ' the page was already drawn.
        x = 105 - sizefErr.Width / 2
        y = SharedState.PTop + 140 - sizefErr.Height / 2
        '文字の印刷
        g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
        printFont.Dispose()
        linePen.Dispose()
        fillBrush.Dispose()
        sf.Dispose()


    End Sub


End Class
End Namespace
