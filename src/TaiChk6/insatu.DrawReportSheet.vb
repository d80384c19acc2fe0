' Draws a multi-table report sheet onto a Graphics surface in millimetre units. Its numbers come
' from SharedState arrays and three text boxes on the maincad form, and its fixed labels come from
' Messages. The single method works from top to bottom: a title band, then three ruled tables.
' Each table is built by stepping the form fields _currentY, _startY and _bottomOffset down the
' page while text is measured and then centred or right-aligned on fixed column marks.
' SharedState.Kaidate decides how many data rows each table gets, SharedState.HokokusyoBango picks
' the title style, and any run-time error abandons the rest of the sheet and stamps one large
' silver message instead.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints the whole sheet in one pass onto g. Every position is SharedState.PLeft or
    ''' SharedState.PTop plus a fixed millimetre offset, and the tables span 180 mm to the right of
    ''' PLeft. The class fields _currentY, _startY, _bottomOffset and _currentText are overwritten
    ''' as scratch state, so on return _currentY holds the y of the last table's bottom rule. Each
    ''' block starts from wherever the block before it left _currentY, so blocks cannot be reordered
    ''' or removed without changing the vertical layout of everything below them.
    ''' </summary>
    Private Sub DrawReportSheet(ByVal g As System.Drawing.Graphics)
        ' Holds the grey title rectangle as x, y, width and height in indices 1 to 4, which the
        ' ReDim below makes available.
        Dim rectValues() As System.Single
        Dim printFont As Font
        Dim fontSize As Single
        Dim x, y As Single
        ' A default StringFormat is passed unchanged to every MeasureString call. The layout width
        ' of 5000 given with it is in page units, so millimetres once PageUnit is set, which means
        ' no label or value on this sheet wraps during measurement.
        Dim textFormat As New Drawing.StringFormat
        ' One pen serves every rule on the sheet and only its Width is changed: 0.3 for title
        ' bands, table outlines and the rule under each table title, and 0.1 for the rules between
        ' rows and between columns. RGB builds an OLE colour value, which FromOle turns into a
        ' Color.
        Dim linePen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' Starts black but is only painted with after its colour is switched to grey in the
        ' filled-title branch. In the HokokusyoBango = 2 branch it is created and disposed without
        ' being drawn with.
        Dim fillBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim textSize As SizeF
        ' Body text is 9 pt. The Font constructor used throughout takes its size in points, so
        ' font sizes are not affected by the millimetre PageUnit set below, while every coordinate
        ' is.
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Gives indices 0 to 4. Only 1 to 4 are written, each holding one rectangle argument.
        ReDim rectValues(4)
        ' From here on, any run-time error jumps to ErrorHandler. Examples are an index outside a
        ' SharedState array, or Space receiving a negative count further down. There is no Resume,
        ' so drawing stops at the failing statement and only the handler's overlay is added.
        On Error GoTo ErrorHandler
        '初期設定
        g.PageUnit = GraphicsUnit.Millimeter
        ' HokokusyoBango = 2 selects a plain title: a 10 mm band with top and bottom rules only
        ' and 12 pt text set 5 mm in from the left edge. Any other value, including 0 or
        ' negatives, gets the grey filled band with a centred 16 pt title and side rules.
        If SharedState.HokokusyoBango = 2 Then
            linePen.Width = 0.3
            ' Both branches start the title band at PTop. _startY records that top edge, but this
            ' branch draws no side rules, so the value matters only until it is reset for the
            ' first table.
            _currentY = SharedState.PTop
            _startY = _currentY
            ' Top rule of the plain title band, full 180 mm width.
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            fontSize = 12
            ' Each font is disposed before the variable is pointed at a new one, so every Font
            ' built here is released. Font wraps a GDI+ handle, and the same dispose-then-create
            ' pattern repeats at each size change below.
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.jgm()
            ' Measured with the 12 pt font actually used to draw, so the height used for centring
            ' matches the printed text.
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 5
            ' Band top plus 5 is the middle of the 10 mm band, and subtracting half the text
            ' height centres the line on it. For example, with _currentY = 20 and a 5 mm tall
            ' string, y = 20 + 5 - 2.5 = 22.5.
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' Moves to the band's bottom edge, 10 mm below its top, where the closing rule goes.
            _currentY = _currentY + 10
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        Else
            linePen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' Light grey, RGB(208,208,208), used only for the filled title band.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            rectValues(1) = SharedState.PLeft
            rectValues(2) = _currentY
            rectValues(3) = 180
            rectValues(4) = 10
            ' The fill is painted before the rules and the title text, so those land on top of the
            ' grey instead of being covered by it.
            g.FillRectangle(fillBrush, rectValues(1), rectValues(2), rectValues(3), rectValues(4))
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' The filled title uses a larger 16 pt font than the plain variant's 12 pt.
            fontSize = 16
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.jgn()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            ' Centres horizontally across the 180 mm width. For a title 60 mm wide, x = PLeft +
            ' (180 - 60) / 2 = PLeft + 60.
            x = SharedState.PLeft + (180 - textSize.Width) / 2
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentY = _currentY + 10
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            ' These two vertical rules run from the band's top (_startY) to its bottom
            ' (_currentY), closing the grey band into a box.
            g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(linePen, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)
        End If
        ' Both title variants end here with _currentY at the band's bottom. The rest of the sheet
        ' uses 9 pt text and a 0.3 mm pen for its outer rules.
        fontSize = 9
        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        linePen.Width = 0.3
        ' A 5 mm gap separates the title band from the first table. _startY marks this table's top
        ' rule so that the side borders drawn after its last row run from here.
        _currentY = _currentY + 5
        _startY = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        ' Rows are laid out by moving 3.5 mm down to a row's centre line, drawing text centred on
        ' it, then moving another 3.5 mm to the rule below. Most rows are therefore 7 mm tall with
        ' their text vertically centred between rules.
        _currentY = _currentY + 3.5
        _currentText = Messages.jgo()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' PLeft + 90 is the mid-point of the 180 mm table, so the table title is centred across
        ' the full width.
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        printFont.Dispose()
        ' The note on the right of the title row uses a smaller 7 pt font.
        printFont = New Font(SharedState.InsatuFont, 7, FontStyle.Regular)

        ' The note is built from up to three maincad text boxes. Val gives 0 for empty or
        ' non-numeric text, so such a box adds nothing. Each positive value is formatted with the
        ' Messages.ieo pattern and preceded by its own label. For example, a first box holding
        ' "1.2" with Kaidate = 0 yields the jgp label followed by the formatted 1.2.
        If Val(My.Forms.maincad.Text階高割増1.Text) > 0 Then
            _currentText = Messages.jgp() & Format(Val(My.Forms.maincad.Text階高割増1.Text), Messages.ieo())
        Else
            ' Starting from an empty string means later parts still append correctly. The note can
            ' then begin with the second or third label when the first box is not positive.
            _currentText = ""
        End If
        ' Kaidate = 0 adds nothing more. The second box is considered for any other value, and the
        ' third only when Kaidate is neither 0 nor 1. This matches the number of data rows the
        ' tables below draw.
        If SharedState.Kaidate = 0 Then
        Else
            If Val(My.Forms.maincad.Text階高割増2.Text) > 0 Then
                _currentText = _currentText & Messages.jgq() & Format(Val(My.Forms.maincad.Text階高割増2.Text), Messages.ieo())
            End If
            If SharedState.Kaidate = 1 Then
            Else
                If Val(My.Forms.maincad.Text階高割増3.Text) > 0 Then
                    _currentText = _currentText & Messages.jgr() & Format(Val(My.Forms.maincad.Text階高割増3.Text), Messages.ieo())
                End If
            End If
        End If
        ' Right-aligned so the note's right edge sits at PLeft + 175, 5 mm inside the table's
        ' right border. It shares the title row's centre line. An empty note measures to nothing,
        ' and nothing visible is drawn.
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 175 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        printFont.Dispose()
        ' Back to 9 pt for headers and cells; this font stays in use until the end of the normal
        ' path.
        printFont = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)

        _currentY = _currentY + 3.5
        ' _bottomOffset stores the rule under the title row. The column rules drawn after the last
        ' row start here, which leaves the title row undivided across the full width.
        _bottomOffset = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        ' The header's first line carries ten headings on fixed column centres. The label column
        ' spans 0 to 16 mm, centred at 8. Four 16 mm columns follow, centred at 24, 40, 56 and 72.
        ' Five roughly 20 mm columns after the double rule are centred at 90, 110, 130, 150 and
        ' 170. These centres match the vertical rules drawn at the end of this table.
        _currentY = _currentY + 3.5
        _currentText = Messages.iqj()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' Subtracting half the measured width centres the text on its column mark. For example, a
        ' 10 mm wide heading on centre 24 starts at PLeft + 19. Every centred cell on the sheet
        ' uses this formula.
        x = SharedState.PLeft + 8 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jgs()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 24 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jgt()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 40 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.igs()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 56 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.ifw()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 72 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jgu()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jgv()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 110 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jgw()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 130 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jgx()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 150 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jgy()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 170 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The second header line sits 4.5 mm below the first, not the usual 3.5. With the 3.5 mm
        ' that follow, the header block is 11.5 mm tall.
        _currentY = _currentY + 4.5
        ' The same jdh text goes under each of the nine data columns. It is measured once here,
        ' and its textSize is reused for all nine positions; that works only because neither
        ' _currentText nor the font changes before the last draw.
        _currentText = Messages.jdh()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 24 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 40 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 56 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 72 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 110 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 130 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 150 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 170 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Inner rules are thin. This rule closes the header before the data rows.
        linePen.Width = 0.1

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        ' Kaidate sets the number of data rows. With 0, only the hpy row is drawn. With 1, the hqa
        ' row and then hpy are drawn. Any other value, including negatives, draws hqc, hqa and
        ' hpy. The rows go from the top down in that order, so the row present in every case is
        ' always the bottom one.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                _currentY = _currentY + 3.5
                ' Data rows reuse the header's column centres: a label in the 16 mm label column,
                ' then nine values.
                _currentText = Messages.hqc()
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 8 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' Each cell takes Val of one Sekoreikaju element, formats it with Messages.ieo and
                ' centres it. Non-numeric or empty elements become 0 and are still printed, so
                ' every cell of this table shows a value. The hqc row reads indices 17 to 20, then
                ' 58, 59, 60, 65 and 66.
                _currentText = Format(Val(SharedState.Sekoreikaju(17)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 24 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(18)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 40 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(19)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 56 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(20)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 72 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(58)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 90 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(59)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 110 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(60)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 130 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(65)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 150 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(SharedState.Sekoreikaju(66)), Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 170 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' Thin rule closing the hqc row 3.5 mm below its text.
                linePen.Width = 0.1

                _currentY = _currentY + 3.5
                g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If
            _currentY = _currentY + 3.5
            _currentText = Messages.hqa()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 8 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' The hqa row follows the same column order as hqc with every index shifted down. The
            ' first four columns read 12 to 15 (hqc minus 5), the next three read 55 to 57 (minus
            ' 3), and the last two read 63 and 64 (minus 2).
            _currentText = Format(Val(SharedState.Sekoreikaju(12)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 24 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(13)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 40 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(14)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 56 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(15)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 72 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(55)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 90 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(56)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 110 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(57)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 130 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(63)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 150 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(Val(SharedState.Sekoreikaju(64)), Messages.ieo())
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 170 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            linePen.Width = 0.1

            _currentY = _currentY + 3.5
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        End If
        ' The hpy row is drawn for every Kaidate value.
        _currentY = _currentY + 3.5
        _currentText = Messages.hpy()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 8 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The hpy row shifts again by the same steps: 7 to 10, then 52 to 54, then 61 and 62.
        ' Following that pattern, a next row above hqc would need 22 to 25, 61 to 63 and 67 to 68;
        ' those indices already overlap hpy's 61 and 62.
        _currentText = Format(Val(SharedState.Sekoreikaju(7)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 24 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(8)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 40 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(9)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 56 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(10)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 72 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(52)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(53)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 110 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(54)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 130 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(61)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 150 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(Val(SharedState.Sekoreikaju(62)), Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 170 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' Closes the table with a thick bottom rule. The side borders then run from _startY, the
        ' top rule above the title row, to this bottom, so the outline encloses title, header and
        ' data alike.
        _currentY = _currentY + 3.5
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

        linePen.Width = 0.1
        ' Thin column rules run from under the title row (_bottomOffset) to the bottom rule. Rules
        ' at 16, 32, 48, 64 and 80 make 16 mm columns. The extra rule at 80.5 sits half a
        ' millimetre to the right, giving a double line before the 20 mm columns bounded at 100,
        ' 120, 140 and 160.
        g.DrawLine(linePen, CSng(SharedState.PLeft + 16), _bottomOffset, CSng(SharedState.PLeft + 16), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 32), _bottomOffset, CSng(SharedState.PLeft + 32), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 48), _bottomOffset, CSng(SharedState.PLeft + 48), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 64), _bottomOffset, CSng(SharedState.PLeft + 64), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 80), _bottomOffset, CSng(SharedState.PLeft + 80), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 80.5), _bottomOffset, CSng(SharedState.PLeft + 80.5), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 100), _bottomOffset, CSng(SharedState.PLeft + 100), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 120), _bottomOffset, CSng(SharedState.PLeft + 120), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 140), _bottomOffset, CSng(SharedState.PLeft + 140), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 160), _bottomOffset, CSng(SharedState.PLeft + 160), _currentY)

        ' Thick pen again for the next table's top rule and title-row rule.
        linePen.Width = 0.3

        ' The second table begins 5 mm below the first, with _startY reset as the anchor for its
        ' side borders.
        _currentY = _currentY + 5
        _startY = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        _currentY = _currentY + 3.5
        ' Second table title, centred across the full width like the first.
        _currentText = Messages.jgz()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' Resets _bottomOffset so this table's column rules start under its own title row, not the
        ' first table's.
        _bottomOffset = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        _currentY = _currentY + 3.5
        _currentText = Messages.jha()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY + 3.5 - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' This table has a 12 mm label column centred at 6, then twelve 14 mm columns centred at
        ' 19, 33, 47 and on up to 173. Their rules are drawn at 12, 26, 40 and on up to 166 after
        ' the last row.
        _currentText = Messages.jeb()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 19 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhb()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 33 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhc()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 47 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhd()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 61 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhe()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 75 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhf()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 89 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhg()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 103 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhh()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 117 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The jhc and jhd headings appear a second time here, over columns 131 and 145, after
        ' first appearing over 47 and 61.
        _currentText = Messages.jhc()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 131 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhd()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 145 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhi()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 159 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhj()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 173 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' The header's second line puts igr under columns 33, 47 and 61, measuring it once and
        ' reusing the size for all three.
        _currentText = Messages.igr()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 33 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 47 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 61 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhk()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 75 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhl()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 89 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jhl is drawn again over column 103 using the width already measured for it, since
        ' _currentText and textSize still hold jhl at this point.
        x = SharedState.PLeft + 103 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jhm fills the remaining five columns of this line, from 117 to 173, again with a single
        ' measurement.
        _currentText = Messages.jhm()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 117 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 131 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 145 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 159 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 173 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' The third header line puts igg under columns 19 to 61, jhn under 75, and jdh under each
        ' column from 89 to 173.
        _currentText = Messages.igg()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 19 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 33 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 47 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 61 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhn()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 75 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jdh()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 89 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        x = SharedState.PLeft + 103 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        x = SharedState.PLeft + 117 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 131 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 145 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 159 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 173 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        linePen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        ' Same row selection as the first table, but keyed to HituyoQD's first index. Row 3 (jho)
        ' appears only when Kaidate is neither 0 nor 1, and row 2 (jhp) whenever Kaidate is not 0.
        ' Row 1 (jhq) and row 0 (qif) are drawn for every Kaidate value.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                _currentY = _currentY + 3.5
                _currentText = Messages.jho()
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 6 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' A guarded cell is printed only when Val of the entry is above 0, so a zero,
                ' negative or non-numeric entry leaves it blank. The formatted text is left-padded
                ' with Space to 10 characters, then drawn with its right edge at the column mark 2
                ' mm inside the column's right rule (24 against the rule at 26). Space raises an
                ' error for a negative count, so formatted text longer than 10 characters sends
                ' control to ErrorHandler.
                If Val(SharedState.HituyoQD(3, 0)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 0), Messages.ieo())
                    ' Pads on the left only. For example, a 6-character formatted value gets 4
                    ' spaces in front. Since x is computed from the padded string's measured
                    ' width, the right edge still lands on the column mark.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 24 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 1)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 1), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 38 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                ' Second-index order across the row: 0, 1, 17, 18 and 6 at marks 24 to 80 use the
                ' ieo pattern. Then 2, 3, 4, 19 and 20 at marks 94 to 150 use the ihk pattern.
                ' Finally 7 and 8 sit at 164 and 178.
                If Val(SharedState.HituyoQD(3, 17)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 17), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 52 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 18)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 18), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 66 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 6)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 6), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 80 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 2)) > 0 Then
                    ' From this column on, values are formatted with the Messages.ihk pattern
                    ' instead of Messages.ieo.
                    _currentText = Format(SharedState.HituyoQD(3, 2), Messages.ihk())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 94 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 3)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 3), Messages.ihk())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 108 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 4)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 4), Messages.ihk())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 122 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                ' Entry 19 is printed only when entry 17 is positive, and entry 20 (below) only
                ' when entry 18 is. Columns 136 and 150 therefore show or stay blank together with
                ' columns 52 and 66.
                If Val(SharedState.HituyoQD(3, 17)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 19), Messages.ihk())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 136 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 18)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 20), Messages.ihk())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 150 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                ' Entries 7 and 8 are printed with no test, so in rows 3, 2 and 1 a zero still
                ' appears as its formatted value. Only row 0 checks these two entries for being
                ' positive.
                _currentText = Format(SharedState.HituyoQD(3, 7), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 164 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(SharedState.HituyoQD(3, 8), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 178 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                linePen.Width = 0.1

                _currentY = _currentY + 3.5
                g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If
            ' Row 2 repeats row 3's layout, guards and formats exactly, reading HituyoQD(2, …).
            _currentY = _currentY + 3.5
            _currentText = Messages.jhp()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 6 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            If Val(SharedState.HituyoQD(2, 0)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 0), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 24 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 1)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 1), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 38 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 17)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 17), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 52 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 18)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 18), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 66 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 6)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 6), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 80 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 2)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 2), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 94 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 3)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 3), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 108 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 4)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 4), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 122 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 17)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 19), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 136 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 18)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 20), Messages.ihk())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 150 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            _currentText = Format(SharedState.HituyoQD(2, 7), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 164 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(SharedState.HituyoQD(2, 8), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 178 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            linePen.Width = 0.1

            _currentY = _currentY + 3.5
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        End If
        ' Row 1 is drawn for every Kaidate value and uses the same cells and guards as rows 3 and
        ' 2.
        _currentY = _currentY + 3.5
        _currentText = Messages.jhq()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If Val(SharedState.HituyoQD(1, 0)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 0), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 24 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 1)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 1), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 38 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 17), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 52 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 18), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 66 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 6)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 6), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 80 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 2)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 2), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 94 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 3)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 3), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 108 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 4)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 4), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 122 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 19), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 136 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 20), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 150 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Unguarded like rows 3 and 2: entries 7 and 8 of row 1 are always drawn.
        _currentText = Format(SharedState.HituyoQD(1, 7), Messages.ihk())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 164 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(SharedState.HituyoQD(1, 8), Messages.ihk())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 178 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        linePen.Width = 0.1

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        ' Row 0 (qif) is the bottom row and is always present. It follows the same column map but,
        ' unlike the rows above it, tests entries 7 and 8 before printing them.
        _currentY = _currentY + 3.5
        _currentText = Messages.qif()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If Val(SharedState.HituyoQD(0, 0)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 0), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 24 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 1)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 1), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 38 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 17), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 52 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 18), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 66 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 6)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 6), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 80 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 2)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 2), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 94 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 3)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 3), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 108 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 4)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 4), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 122 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 19), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 136 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 20), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 150 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Only row 0 hides a non-positive entry 7 or 8.
        If Val(SharedState.HituyoQD(0, 7)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 7), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 164 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 8)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 8), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 178 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Closes the second table with a thick bottom rule. The side borders run from this table's
        ' _startY, set when its top rule was drawn.
        _currentY = _currentY + 3.5
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

        linePen.Width = 0.1
        ' Twelve thin column rules, starting at 12 and then every 14 mm up to 166, each running
        ' from under this table's title row to its bottom rule.
        g.DrawLine(linePen, CSng(SharedState.PLeft + 12), _bottomOffset, CSng(SharedState.PLeft + 12), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 26), _bottomOffset, CSng(SharedState.PLeft + 26), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 40), _bottomOffset, CSng(SharedState.PLeft + 40), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 54), _bottomOffset, CSng(SharedState.PLeft + 54), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 68), _bottomOffset, CSng(SharedState.PLeft + 68), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 82), _bottomOffset, CSng(SharedState.PLeft + 82), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 96), _bottomOffset, CSng(SharedState.PLeft + 96), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 110), _bottomOffset, CSng(SharedState.PLeft + 110), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 124), _bottomOffset, CSng(SharedState.PLeft + 124), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 138), _bottomOffset, CSng(SharedState.PLeft + 138), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 152), _bottomOffset, CSng(SharedState.PLeft + 152), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 166), _bottomOffset, CSng(SharedState.PLeft + 166), _currentY)

        ' The third table starts 5 mm below the second, with _startY reset for its side borders.
        _currentY = _currentY + 5
        linePen.Width = 0.3
        _startY = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        _currentY = _currentY + 3.5
        ' Third table title, centred across the full width.
        _currentText = Messages.jhr()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 90 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' Resets _bottomOffset so this table's column rules start under its own title row.
        _bottomOffset = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        _currentY = _currentY + 3.5
        ' The jha label is again placed on the middle of three header lines, 3.5 mm below the
        ' first, so it is vertically centred in the 12 mm label column. This table has eight 21 mm
        ' columns centred at 22.5, 43.5, 64.5, 85.5, 106.5, 127.5, 148.5 and 169.5.
        _currentText = Messages.jha()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY + 3.5 - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jhs heads the first two columns and jhb the fifth and sixth, each measured again before
        ' being drawn.
        _currentText = Messages.jhs()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 22.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhs()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 43.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jhc()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 64.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhd()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 85.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhb()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 106.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhb()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 127.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jht()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 148.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jft()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 169.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' The second header line fills only the first six columns. Columns 148.5 and 169.5 have no
        ' text on this line.
        _currentText = Messages.jhu()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 22.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jgw()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 43.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jhm is measured once and drawn over both 64.5 and 85.5.
        _currentText = Messages.jhm()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 64.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 85.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Messages.jhu()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 106.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jgu()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 127.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        ' itk goes under all eight columns on the third header line from one measurement.
        _currentText = Messages.itk()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 22.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 43.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        x = SharedState.PLeft + 64.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 85.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 106.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 127.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 148.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        x = SharedState.PLeft + 169.5 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        linePen.Width = 0.1

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        ' Row selection follows Kaidate exactly as in the second table: row 3 only when Kaidate is
        ' neither 0 nor 1, row 2 when Kaidate is not 0, and rows 1 and 0 always.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                _currentY = _currentY + 3.5
                _currentText = Messages.jho()
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 6 - textSize.Width / 2
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' Values here are right-aligned 5 mm inside their column's right rule; for
                ' example, the mark 49 sits against the rule at 54. Row 3 has no value in the
                ' first column. It starts with entry 5 at 49, then entries 21 and 22 at 70 and 91,
                ' and entries 9 and 10 at 112 and 133, each only when positive. Entries 11 and 12
                ' at 154 and 175 are always drawn.
                If Val(SharedState.HituyoQD(3, 5)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 5), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 49 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If

                ' Entries 21 and 22 are shown only when entries 17 and 18 are positive, the same
                ' gating the second table uses for entries 19 and 20.
                If Val(SharedState.HituyoQD(3, 17)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 21), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 70 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 18)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 22), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 91 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 9)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 9), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 112 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                If Val(SharedState.HituyoQD(3, 10)) > 0 Then
                    _currentText = Format(SharedState.HituyoQD(3, 10), Messages.ieo())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                    x = SharedState.PLeft + 133 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
                _currentText = Format(SharedState.HituyoQD(3, 11), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 154 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(SharedState.HituyoQD(3, 12), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 175 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                linePen.Width = 0.1

                _currentY = _currentY + 3.5
                g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If
            _currentY = _currentY + 3.5
            _currentText = Messages.jhp()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 6 - textSize.Width / 2
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' Rows 2, 1 and 0 split entry 5 across two columns. Entry 23 goes in the first column
            ' at mark 28, and entry 5 minus entry 23 goes at 49. For example, entry 5 = 120 and
            ' entry 23 = 30 print 30 at 28 and 90 at 49.
            If Val(SharedState.HituyoQD(2, 23)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 23), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 28 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 5)) > 0 Then
                ' Row 2 tests only entry 5, so the difference is printed whenever entry 5 is
                ' positive, even if it comes to zero or less. Rows 1 and 0 instead test the
                ' difference itself.
                _currentText = Format(SharedState.HituyoQD(2, 5) - SharedState.HituyoQD(2, 23), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 49 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 17)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 21), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 70 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 18)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 22), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 91 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 9)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 9), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 112 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            If Val(SharedState.HituyoQD(2, 10)) > 0 Then
                _currentText = Format(SharedState.HituyoQD(2, 10), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = SharedState.PLeft + 133 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            ' Entries 11 and 12 are drawn unconditionally in rows 3, 2 and 1.
            _currentText = Format(SharedState.HituyoQD(2, 11), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 154 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Format(SharedState.HituyoQD(2, 12), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 175 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            linePen.Width = 0.1

            _currentY = _currentY + 3.5
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        End If
        _currentY = _currentY + 3.5
        _currentText = Messages.jhq()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If Val(SharedState.HituyoQD(1, 23)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 23), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 28 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' The test subtracts Val of each entry, while the printed value subtracts the entries
        ' directly. The cell is blank whenever entry 23 equals or exceeds entry 5.
        If Val(SharedState.HituyoQD(1, 5)) - Val(SharedState.HituyoQD(1, 23)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 5) - SharedState.HituyoQD(1, 23), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 49 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 21), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 70 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 22), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 91 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 9)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 9), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 112 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(1, 10)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(1, 10), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 133 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        _currentText = Format(SharedState.HituyoQD(1, 11), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 154 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(SharedState.HituyoQD(1, 12), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 175 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        linePen.Width = 0.1

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        _currentY = _currentY + 3.5
        _currentText = Messages.qif()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = SharedState.PLeft + 6 - textSize.Width / 2
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' Row 0 follows row 1's layout, with two differences: entry 11 is printed only when
        ' positive, and nothing is drawn at the last mark 175.
        If Val(SharedState.HituyoQD(0, 23)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 23), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 28 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Same difference test as row 1: entry 5 minus entry 23 must be above 0 for the cell to
        ' appear.
        If Val(SharedState.HituyoQD(0, 5)) - Val(SharedState.HituyoQD(0, 23)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 5) - SharedState.HituyoQD(0, 23), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 49 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 17)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 21), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 70 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 18)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 22), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 91 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 9)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 9), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 112 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 10)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 10), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 133 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        If Val(SharedState.HituyoQD(0, 11)) > 0 Then
            _currentText = Format(SharedState.HituyoQD(0, 11), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            x = SharedState.PLeft + 154 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Closes the third table with a thick bottom rule and side borders from its _startY.
        _currentY = _currentY + 3.5
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

        linePen.Width = 0.1
        ' Eight thin column rules, starting at 12 and then every 21 mm up to 159, from under the
        ' title row to the bottom rule.
        g.DrawLine(linePen, CSng(SharedState.PLeft + 12), _bottomOffset, CSng(SharedState.PLeft + 12), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 33), _bottomOffset, CSng(SharedState.PLeft + 33), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 54), _bottomOffset, CSng(SharedState.PLeft + 54), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 75), _bottomOffset, CSng(SharedState.PLeft + 75), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 96), _bottomOffset, CSng(SharedState.PLeft + 96), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 117), _bottomOffset, CSng(SharedState.PLeft + 117), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 138), _bottomOffset, CSng(SharedState.PLeft + 138), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 159), _bottomOffset, CSng(SharedState.PLeft + 159), _currentY)

        ' Normal path: the last font, the pen and the brush are released. Exit Sub keeps execution
        ' from falling into the handler after a complete sheet.
        printFont.Dispose()
        linePen.Dispose()
        fillBrush.Dispose()
        Exit Sub
' Reached from any error raised after the On Error line. Whatever had been drawn before the error
' stays on the surface, and the remaining rows and tables are skipped.
ErrorHandler:
        fontSize = 72
        printFont.Dispose()
        ' 72 pt bold, using the family name Messages.ә returns, for one large overlay message.
        printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
        _currentText = Messages.iqx()
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' Centred on a fixed x of 105 mm rather than on PLeft + 90, and placed 140 mm below PTop.
        ' For example, a 120 mm wide message starts at x = 45.
        x = 105 - textSize.Width / 2
        y = SharedState.PTop + 140 - textSize.Height / 2
        ' Drawn in silver over whatever part of the sheet already exists.
        g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
        ' Releases the objects here as well. Without a Resume, the method ends after this, and the
        ' error is not passed on to the caller.
        printFont.Dispose()
        linePen.Dispose()
        fillBrush.Dispose()
    End Sub
End Class
End Namespace
