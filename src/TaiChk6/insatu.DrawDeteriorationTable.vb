' Draws one printed table onto a Graphics surface measured in millimetres. The table has a title
' band, a multi-row grid, marks taken from checkbox states on the maincad form, totals copied from
' maincad labels, and a one-row box below it. DrawDeteriorationTable moves the class field
' _currentY down step by step, so every draw call depends on all earlier increments; resizing one
' row shifts everything beneath it. The fields _startY, _bottomOffset and _blockStartY keep
' earlier row edges, so vertical rules and diagonal strokes can be drawn once the rows they span
' are laid out. A runtime error jumps to a handler that stamps a large silver message instead of
' finishing the table.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
#Region "DrawDeteriorationTable"
	Private Sub DrawDeteriorationTable(ByVal g As System.Drawing.Graphics)
        ' B holds four coordinates. ReDim B(4) gives indices 0 to 4, and only 1 to 4 are used: as
        ' x, y, width and height for FillRectangle, or as x1, y1, x2 and y2 for the diagonal
        ' DrawLine calls further down.
        Dim B() As Single
        Dim FONT As Font
        Dim F As SolidBrush
        Dim K As Pen
        Dim fntSize As Single
        ' K is the one pen for every rule. Its Width is switched between 0.1 and 0.3 as the table
        ' is drawn, and because PageUnit is set to millimetres those widths are millimetres.
        K = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' F is used only to fill the grey title band. It starts black and is recoloured before
        ' that fill.
        F = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        fntSize = 9
        ' The Font size is in points whatever the PageUnit. Each size change disposes the previous
        ' Font before creating the next, so only one font object is held at a time.
        FONT = New System.Drawing.Font(SharedState.InsatuFont, fntSize, FontStyle.Regular)

        Dim xx As Single '文字列の開始座標x
        Dim yy As Single '文字列の開始座標y
        Dim SF As StringFormat

        Dim MS As SizeF

        ' SF is a default StringFormat passed only to MeasureString. The 5000 width limit is in
        ' millimetres here, so the labels are measured as single lines.
        SF = New StringFormat
        ReDim B(4)
        ' From here on, any runtime error jumps to ErrorHandler, for example a maincad control
        ' that cannot be read or a font that cannot be created. Whatever was already drawn stays
        ' on the surface.
        On Error GoTo ErrorHandler
        ' Fflag becomes True only when the under-10-years radio button is checked and at least one
        ' of points checkboxes 1, 2, 3, 4, 5, 9, 10, 11 or 13 is checked. Boxes 6, 7, 8 and 12 are
        ' not consulted. While Fflag stays False, diagonal strokes are drawn through the 135–150
        ' mm cells of four row groups further down.
        Dim Fflag As Boolean = False
        If My.Forms.maincad.DeteriorationUnder10YearsRadio.Checked Then
            If My.Forms.maincad.CheckDegradationPoints1.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints2.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.DeteriorationPointsCheck3.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints4.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints5.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints9.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints10.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints11.Checked Then
                Fflag = True
            End If
            If My.Forms.maincad.CheckDegradationPoints13.Checked Then
                Fflag = True
            End If
        End If


        ' All x and y values below are millimetres measured from SharedState.PLeft and
        ' SharedState.PTop, and the table is 180 mm wide. MeasureString also returns millimetres,
        ' so measured sizes can be mixed directly into the centring arithmetic.
        g.PageUnit = GraphicsUnit.Millimeter

        ' There are two title styles. HokokusyoBango equal to 2 gives a plain 10 mm band with
        ' 12-point text near the left edge and only top and bottom rules. Any other value gives a
        ' grey-filled band with 16-point centred text and side rules that close it into a box.
        If SharedState.HokokusyoBango = 2 Then


            K.Width = 0.3 '鉛筆の太さを設定

            _currentY = SharedState.PTop

            ' In this branch _startY is not read again before it is reset below the title.
            _startY = _currentY

            g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fntSize = 12
            FONT.Dispose()
            FONT = New System.Drawing.Font(SharedState.InsatuFont, fntSize, FontStyle.Regular)

            _currentText = Messages.jig
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = SharedState.PLeft + 5
            ' The band is 10 mm tall, so its middle is _currentY + 5. Subtracting half the
            ' measured text height places the centre of the text on that middle line.
            yy = _currentY + 5 - MS.Height / 2

            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
            _currentY = _currentY + 10

            g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            K.Width = 0.3 '鉛筆の太さを設定

            _currentY = SharedState.PTop

            _startY = _currentY
            ' The grey fill is painted before the rule and the text so that both are drawn on top
            ' of it.
            F.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            B(1) = SharedState.PLeft
            B(2) = _currentY
            B(3) = 180
            B(4) = 10
            g.FillRectangle(F, B(1), B(2), B(3), B(4))
            g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fntSize = 16
            FONT.Dispose()
            FONT = New System.Drawing.Font(SharedState.InsatuFont, fntSize, FontStyle.Regular)
            _currentText = Messages.inf
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            ' This centres the text across the 180 mm width. With a measured width of 60 mm, xx =
            ' PLeft + (180 − 60) / 2 = PLeft + 60, which leaves 60 mm free on each side.
            xx = SharedState.PLeft + ((180 - MS.Width) / 2)
            yy = _currentY + 5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
            _currentY = _currentY + 10


            g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The side rules run from the band's top to its bottom, closing the grey band into a
            ' box.
            g.DrawLine(K, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(K, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If


        ' The rest of the table uses 9-point text. Later labels that are drawn without being
        ' measured rely on MS still holding a measurement made in this same font.
        fntSize = 9
        FONT.Dispose()
        FONT = New System.Drawing.Font(SharedState.InsatuFont, fntSize, FontStyle.Regular)

        K.Width = 0.3 '鉛筆の太さを設定

        ' A 6 mm gap separates the title from the grid. _startY now marks the grid's top edge, and
        ' the full-height vertical rules drawn at the end (at 0, 60, 135, 165 and 180) start from
        ' it.
        _currentY = _currentY + 6
        _startY = _currentY
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' In the header row the headings are placed 0 to 8 mm below this point. The row closes 11
        ' mm later, so the header is 14 mm tall from its top rule.
        _currentY = _currentY + 3


        _currentText = Messages.jih
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        ' Headings are centred on column middles: 15 for the 0–30 column, 45 for 30–60, 97.5 for
        ' 60–135, 150 for the 135–165 pair and 172.5 for 165–180.
        xx = (SharedState.PLeft + 15) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jii
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 45) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jij
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 97.5) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jik
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 150) - (MS.Width / 2)
        ' jik at +0 and jim at +4 sit over the whole 135–165 span. jhn and jin at +8 are centred
        ' on its halves at 142.5 and 157.5. The rule at 150, drawn near the end, starts 9 mm below
        ' the grid top, so it divides only the lower headings.
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jil
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
        yy = _currentY + 2 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jim
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 150) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jhn
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
        yy = _currentY + 8 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jin
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
        yy = _currentY + 8 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jio
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
        yy = _currentY + 6 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        ' From here the rules between rows are 0.1 mm thick. The 0.3 mm pen returns only for the
        ' totals row and the outer frame.
        K.Width = 0.1
        _currentY = _currentY + 11
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' A row's text line sits 3 mm below the previous rule and 3 mm above the next, so a
        ' one-line row is 6 mm tall. Two-line rows put their second line at +3.5 and advance 6.5
        ' mm, so they are 9.5 mm tall.
        _currentY = _currentY + 3


        ' These labels are not measured. yy reuses MS.Height from the last 9-point measurement to
        ' centre them vertically, and xx is a fixed left inset of 3 mm into the 0–30 column.
        _currentText = Messages.jip
        xx = SharedState.PLeft + 3
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jiq
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jir
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        ' Each data row ends with up to three marks, one for each checked box. They are centred at
        ' 142.5, 157.5 and 172.5, the middles of the 135–150, 150–165 and 165–180 cells. A box
        ' that is not checked leaves its cell empty.
        If My.Forms.maincad.CheckDegradation10Under1.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            ' The +3 offset centres these marks over both sub-rows of this group. The group runs
            ' from 3 mm above _currentY to 9 mm below it, so its middle is _currentY + 3.
            yy = _currentY + 3 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove1.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 3 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints1.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 3 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 3


        ' This rule runs only from 30 to 135. The 0–30 label cell and the three mark cells
        ' therefore stay merged across both sub-rows.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3


        _currentText = Messages.jis
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jit
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentY = _currentY + 3

        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.jiu
        xx = SharedState.PLeft + 3
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jiv
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.qig
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        If My.Forms.maincad.CheckDegradation10Under2.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove2.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints2.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If


        _currentY = _currentY + 3

        ' This rule runs from 30 to 180, so the mark cells are split here. Each of the two
        ' sub-rows has its own marks, while the 0–30 label stays merged across both.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3


        _currentText = Messages.jiw
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.qig
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.DeteriorationUnder10Check3.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.DeteriorationAtLeast10Check3.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.DeteriorationPointsCheck3.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If

        _currentY = _currentY + 3

        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3


        _currentText = Messages.jix
        xx = SharedState.PLeft + 3
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)



        _currentText = Messages.jiy
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        _currentText = Messages.jiz
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        ' This is the second line of a two-line row, 3.5 mm below the first.
        _currentText = Messages.jja
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        ' This group has four sub-rows and runs from _currentY − 3 to _currentY + 28. Adding up
        ' its steps gives 6.5 + 3 + 3 + 3 + 6.5 + 3 + 3 = 28, a height of 31 mm, so +12.5 puts the
        ' mark at the group's vertical middle.
        If My.Forms.maincad.CheckDegradation10Under4.Checked Then
            _currentText = Messages.ª
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY + 12.5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove4.Checked Then
            _currentText = Messages.ª
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 12.5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints4.Checked Then
            _currentText = Messages.ª
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 12.5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If


        _currentY = _currentY + 6.5

        ' Rules inside this group stop at 135, so each mark cell remains one cell across all four
        ' sub-rows.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.jjb
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjc
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 3

        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3



        _currentText = Messages.jjd
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jje
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjf
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 6.5

        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.jjg
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjh
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 3

        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The rule at 30 is drawn here only from the grid top down to this point. Further down it
        ' is drawn in pieces, from _bottomOffset and then from _blockStartY. The jjt row in
        ' between gets no rule at 30.
        g.DrawLine(K, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jji
        xx = SharedState.PLeft + 3
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        _currentText = Messages.jjj
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        If My.Forms.maincad.CheckDegradation10Under5.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove5.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints5.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If


        _currentY = _currentY + 3

        ' _bottomOffset records the rule that starts the lower section. It is the top end of the
        ' vertical rule at 10, of the middle piece of the rule at 30, and of the first diagonal
        ' stroke.
        _bottomOffset = _currentY


        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)


        _currentY = _currentY + 3


        _currentText = Messages.jjk

        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        ' Strings centred on x = 5 fall in the 0–10 column and are stacked 4 mm apart from +0 to
        ' +16. They form a vertical caption beside this section.
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        _currentText = Messages.jjl
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjm
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY + 8 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjn
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY + 12 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjo
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY + 16 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjp
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jiy
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jiz
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jja
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        ' The under-10 mark sits on the first line. The other two marks use +9.5 because the group
        ' runs from _currentY − 3 to _currentY + 22, which is 25 mm tall with its middle 9.5 mm
        ' below _currentY.
        If My.Forms.maincad.DeteriorationBelow10Check10.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove6.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 9.5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints6.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 9.5 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If


        _currentY = _currentY + 6.5

        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.jjb
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjc
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 3

        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 3



        _currentText = Messages.jjd
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jje
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjf
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 6.5

        ' This rule runs from 30 to 180, closing the mark cells of the group above while the 0–10
        ' caption column continues down.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

        ' When Fflag is False, a diagonal is drawn from the bottom-left corner of the 135–150 cell
        ' up to its top-right corner at _bottomOffset. For example, with _bottomOffset = 100 this
        ' rule lies at 125, so the stroke runs from (PLeft + 135, 125) to (PLeft + 150, 100).
        If Fflag = False Then
            g.DrawLine(K, SharedState.PLeft + 135, _currentY, SharedState.PLeft + 150, _bottomOffset)
        End If

        _currentY = _currentY + 3


        _currentText = Messages.jjq
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjr
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjs
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.DeteriorationBelow10Check11.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove7.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            ' The value 1.75 is halfway between the row's two text lines at +0 and +3.5.
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints7.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 6.5
        ' This rule starts at 10 rather than 0, so the caption cell in the 0–10 column is not
        ' broken.
        g.DrawLine(K, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        ' B now holds line endpoints. The 9.5 mm rise equals the height of the two-line row just
        ' closed, so the stroke crosses exactly that row's 135–150 cell.
        B(1) = SharedState.PLeft + 135
        B(2) = _currentY
        B(3) = SharedState.PLeft + 150
        B(4) = _currentY - 9.5

        If Fflag = False Then
            g.DrawLine(K, B(1), B(2), B(3), B(4))
        End If
        ' This is the middle piece of the rule at 30. The next row has no rule at 30, and its text
        ' starts at 13 and resumes at 63, so its label spans from 10 to 60.
        g.DrawLine(K, SharedState.PLeft + 30, _bottomOffset, SharedState.PLeft + 30, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jjt
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jju
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjv
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.DeteriorationBelow10Check12.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove8.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints8.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 6.5
        ' _blockStartY marks the top of the final block. It is the upper end of the last piece of
        ' the rule at 30.
        _blockStartY = _currentY
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        B(1) = SharedState.PLeft + 135
        B(2) = _currentY
        B(3) = SharedState.PLeft + 150
        B(4) = _currentY - 9.5

        ' This is the same diagonal as above, drawn over the two-line row just closed.
        If Fflag = False Then
            g.DrawLine(K, B(1), B(2), B(3), B(4))
        End If
        _currentY = _currentY + 3
        _currentText = Messages.jjw
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        ' A second stacked caption, of two strings, goes in the 0–10 column for the block that
        ' starts at _blockStartY.
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.ixg
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY + 4 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjx
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjy
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjz
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.CheckDegradation10Under6.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove9.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints9.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 3
        ' This rule starts at 10, keeping the caption cell whole.
        g.DrawLine(K, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jka
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkb
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkc
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.CheckDegradation10Under7.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            ' The group runs from _currentY − 3 to _currentY + 12.5, which is 3 + 3 + 6.5 + 3 =
            ' 15.5 mm. Its middle is therefore +4.75, and the marks are placed there.
            yy = _currentY + 4.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove10.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 4.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints10.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 4.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 3
        ' This rule runs from 30 to 135, so the label at 13 and the three mark cells stay merged
        ' across both sub-rows.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 135, _currentY)
        _currentY = _currentY + 3
        _currentText = Messages.jkd
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = Messages.jke
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = Messages.jkf
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentY = _currentY + 6.5
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3
        _currentText = Messages.ipx
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        ' A single-string caption goes in the 0–10 column for the next two sub-rows.
        xx = (SharedState.PLeft + 5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)


        _currentText = Messages.jkg
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jjx
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkh
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.CheckDegradation10Under8.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove11.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints11.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If

        _currentY = _currentY + 3
        ' This rule runs from 30 to 180, giving each of the next two sub-rows its own marks while
        ' the label at 13 stays merged.
        g.DrawLine(K, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jki
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkh
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.DeteriorationBelow10Check13.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove12.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints12.Checked Then
            _currentText = Messages.hnq
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        _currentY = _currentY + 3
        ' The 10–180 rule below closes the one-line jki row, so the diagonal uses a 6 mm rise
        ' rather than 9.5.
        g.DrawLine(K, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        B(1) = SharedState.PLeft + 135
        B(2) = _currentY
        B(3) = SharedState.PLeft + 150
        B(4) = _currentY - 6

        If Fflag = False Then
            g.DrawLine(K, B(1), B(2), B(3), B(4))
        End If
        _currentY = _currentY + 3
        _currentText = Messages.jkj
        xx = SharedState.PLeft + 13
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkk
        xx = SharedState.PLeft + 63
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentText = Messages.jkl
        xx = SharedState.PLeft + 63
        yy = _currentY + 3.5 - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        If My.Forms.maincad.CheckDegradation10Under9.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
            ' The marks are centred between this row's two text lines.
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradation10OrAbove13.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        If My.Forms.maincad.CheckDegradationPoints13.Checked Then
            _currentText = Messages.hno
            MS = g.MeasureString(_currentText, FONT, 5000, SF)
            xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
            yy = _currentY + 1.75 - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        End If
        ' These are the closing vertical rules. The rule at 10 covers only the lower section, from
        ' _bottomOffset down. The last piece of the rule at 30 starts at _blockStartY. The rule at
        ' 60 runs the whole grid from _startY.
        _currentY = _currentY + 6.5
        g.DrawLine(K, SharedState.PLeft + 10, _bottomOffset, SharedState.PLeft + 10, _currentY)
        g.DrawLine(K, SharedState.PLeft + 30, _blockStartY, SharedState.PLeft + 30, _currentY)
        g.DrawLine(K, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        ' A thick rule separates the data rows from the totals row.
        K.Width = 0.3
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jkm
        xx = SharedState.PLeft + 33
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        ' The three totals are copied as shown in maincad's labels and centred in the three mark
        ' columns; nothing is calculated here.
        _currentText = My.Forms.maincad.LabelDegradationUnderTotal.Text
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 142.5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = My.Forms.maincad.LabelDegradationOrAboveTotal.Text
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = My.Forms.maincad.Label劣化点数.Text
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 172.5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 3
        K.Width = 0.3
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The frame sides can only be drawn now that the grid's bottom edge is known. The column
        ' dividers follow in 0.1 mm.
        g.DrawLine(K, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(K, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        K.Width = 0.1

        g.DrawLine(K, SharedState.PLeft + 135, _startY, SharedState.PLeft + 135, _currentY)
        ' The rule at 150 starts 9 mm below the grid top, so the upper header text at 150 spans
        ' both the 135–150 and 150–165 columns.
        g.DrawLine(K, SharedState.PLeft + 150, _startY + 9, SharedState.PLeft + 150, _currentY)
        g.DrawLine(K, SharedState.PLeft + 165, _startY, SharedState.PLeft + 165, _currentY)

        K.Width = 0.3

        ' A second box is drawn 4 mm below the grid. It has a single 6.5 mm row with its text 3.5
        ' mm below the top rule.
        _currentY = _currentY + 4
        _startY = _currentY
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5

        _currentText = Messages.jkn
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        ' The two labels start at fixed left positions, 5 and 70, rather than being centred. Only
        ' the value copied from maincad is centred, at 157.5.
        xx = (SharedState.PLeft + 5)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = Messages.jko
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 70)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)
        _currentText = My.Forms.maincad.Label劣化計算値.Text
        MS = g.MeasureString(_currentText, FONT, 5000, SF)
        xx = (SharedState.PLeft + 157.5) - (MS.Width / 2)
        yy = _currentY - MS.Height / 2
        g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        _currentY = _currentY + 3
        K.Width = 0.3
        g.DrawLine(K, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        g.DrawLine(K, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(K, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        K.Width = 0.1
        ' Dividers at 60 and 135 split the box into three cells for the two labels and the value.
        g.DrawLine(K, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        g.DrawLine(K, SharedState.PLeft + 135, _startY, SharedState.PLeft + 135, _currentY)

        ' VB's And evaluates both operands. The note is drawn only when RekkaHokyoChk is True and
        ' WWWRekaTeigen is above 0.9; a value of exactly 0.9 prints nothing.
        If SharedState.RekkaHokyoChk And SharedState.WWWRekaTeigen > 0.9 Then
            _currentY = _currentY + 3.5

            _currentText = Messages.jif


            MS = g.MeasureString(_currentText, FONT, 6000, SF)
            ' This right-aligns the note to the table's right edge. For a width of 50 mm, xx =
            ' PLeft + 130.
            xx = (SharedState.PLeft + 180) - MS.Width
            yy = _currentY - MS.Height / 2
            g.DrawString(_currentText, FONT, Brushes.Black, xx, yy)

        End If
        ' The normal path disposes all four drawing objects and returns before reaching the
        ' handler label.
        FONT.Dispose()
        K.Dispose()
        F.Dispose()
        SF.Dispose()
        Exit Sub

' The handler swaps in a 72-point bold font, using Messages.ә as the family name. The message is
' centred on x = 105, measured from the page origin rather than PLeft, and 140 mm below PTop. It
' is drawn in silver over whatever part of the table was already drawn, and the handler then
' disposes the same objects the normal path does.
ErrorHandler:
                fntSize = 72
                FONT.Dispose()
                FONT = New System.Drawing.Font(Messages.ә, fntSize, FontStyle.Bold)

                _currentText = Messages.iqx

                MS = g.MeasureString(_currentText, FONT, 5000, SF)
                xx = 105 - (MS.Width / 2)
                yy = SharedState.PTop + 140 - (MS.Height / 2)
                g.DrawString(_currentText, FONT, Brushes.Silver, xx, yy)
                FONT.Dispose()
                K.Dispose()
                F.Dispose()
                SF.Dispose()

	End Sub
#End Region
End Class
End Namespace
