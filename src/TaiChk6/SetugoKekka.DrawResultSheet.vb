' Renders one page of the result list in ListBox4 as a ruled table, drawn into a fresh bitmap
' shown by PictureBox1, with 20 list entries per page chosen by the 1-based _pageIndex. Each entry
' string is split on the Messages.ilj separator into fields 1 to 21. Field 10 is a 1-based row
' number into SharedState.KabeYoso, whose columns supply further cells and feed a per-entry total.
' Drawing runs top to bottom in millimetre units with a running vertical cursor i, and the column
' rules are drawn last, from the saved table top down to the final cursor. _currentCode is reused
' as scratch text for every string drawn, so it holds the last drawn text when the method returns.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    ''' <summary>
    ''' Lays out a page as two header lines, a two-line column header, then four text rows per
    ''' entry. Every x position is an offset from PenY, the table's left edge in millimetres, across
    ''' a table 180 mm wide.
    ''' </summary>
    Private Sub DrawResultSheet()

        Dim Pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brush1 As SolidBrush
        Dim i As Integer
        Dim MojiSize As Single
        Dim Font1 As Font
        Dim bmp As Bitmap
        Dim g As Graphics
        ' H1(1) to H1(4) carry the coordinates for the shaded total cell and for the rule above
        ' each total row.
        Dim H1(4) As Single
        Dim Hitem() As String
        Dim j As Integer
        Dim k As Integer
        Dim PenY As Integer
        Dim SF As New StringFormat
        Dim x, y As Single

        Brush1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        MojiSize = 9
        Font1 = New Font(Messages.ә, 9, FontStyle.Regular)

        ' Hitem holds one entry's parsed fields at indexes 1 to 21, and the clearing loop below
        ' touches 0 to 21, both within the 26 slots.
        ReDim Hitem(25)
        ' PenY offsets x coordinates only, so the table spans PenY to PenY + 180 mm horizontally.
        PenY = 10

        i = 0

        PictureBox1.Left = 0
        PictureBox1.Top = 0
        PictureBox1.Width = 730
        ' Sets the bitmap height in pixels: a full page when later pages exist, a small strip for
        ' the empty message, otherwise sized to the entries left. The last case mirrors the
        ' layout: 25 mm of header, 24 mm per entry and a 30 mm margin, times 3.8 to turn
        ' millimetres roughly into pixels. For 25 entries on page 2, 5 remain, giving (25 + 120 +
        ' 30) * 3.8 = 665.
        If ListBox4.Items.Count > _pageIndex * 20 Then
            PictureBox1.Height = 2030
        ElseIf ListBox4.Items.Count = 0 Then
            PictureBox1.Height = 100
        Else
            PictureBox1.Height = (25 + (ListBox4.Items.Count - (_pageIndex - 1) * 20) * 24 + 30) * 3.8
        End If
        bmp = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ' The previous image is disposed only after the new bitmap is assigned, so the box never
        ' points at a disposed image.
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
        g = Graphics.FromImage(PictureBox1.Image)

        ' From here all coordinates, pen widths and the 5000 layout width passed to MeasureString
        ' are in millimetres.
        g.PageUnit = GraphicsUnit.Millimeter

        ' With no entries, one bold red message is centred on PenY + 90, the table's horizontal
        ' middle. Every GDI object is released before the early return, since the cleanup at the
        ' end is skipped.
        If ListBox4.Items.Count = 0 Then
            Font1.Dispose()
            Font1 = New Font(Messages.ә, 14, FontStyle.Bold)
            _currentCode = Messages.lvf
            Dim MojiSize2 As SizeF = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = CSng(PenY + 90.0 - MojiSize2.Width / 2)
            y = 10 - MojiSize2.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Red, x, y)
            g.Dispose()
            Font1.Dispose()
            Pen1.Dispose()
            Brush1.Dispose()
            Exit Sub
        End If
        ' A page label appears only when entries exceed one page. The page count rounds up by
        ' adding 0.99 before truncating: 45 entries give 2.25 + 0.99 = 3.24, so 3 pages, while 40
        ' entries give 2.99, so 2.
        If ListBox4.Items.Count > 20 Then
            Font1.Dispose()
            Font1 = New Font(Messages.ә, 12, FontStyle.Bold)
            _currentCode = _pageIndex & Messages.jdy & Fix(ListBox4.Items.Count / 20 + 0.99)
            Dim MojiSize2 As SizeF = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY
            y = 5
            g.DrawString(_currentCode, Font1, Brushes.Red, x, y)
        End If
        ' The font is rebuilt at regular 9 pt because the branch above may have left it bold at 12
        ' pt, and every later string uses this font.
        Font1.Dispose()
        Font1 = New Font(Messages.ә, 9, FontStyle.Regular)
        _currentCode = Messages.lvg
        ' The first header line is right-aligned to the table's right edge by subtracting its
        ' width from PenY + 180. The second line reuses that measured width, so it shares the
        ' first line's left start, not its right edge.
        Dim MojiSize1 As SizeF = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 180 - MojiSize1.Width
        y = 10 - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

        x = PenY + 180 - MojiSize1.Width
        y = 13 - MojiSize1.Height / 2
        _currentCode = Messages.iyd
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)


        ' The 0.5 mm rule at i = 16 is the table top, and Ypoint keeps this y so every vertical
        ' rule drawn after the loop starts here.
        Pen1.Width = 0.5
        i = 16

        Dim Ypoint As Object = i
        g.DrawLine(Pen1, PenY, i, PenY + 180, i)

        ' Each column label is centred on its column's midpoint (5, 15, 28, 47, 65, 81, 99, 117,
        ' 135, 153, 171 mm from PenY). These midpoints lie between the rules drawn at the end at
        ' 10, 20, 36, 58, 72, 90, 108, 126, 144, 162 and 180. Labels placed at i + 1.5 have no
        ' second header line, so they are centred across both lines.
        Pen1.Width = 0.3
        i = i + 3
        _currentCode = Messages.iqj
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 5 - MojiSize1.Width / 2
        y = i + 1.5 - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jfd
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 15 - MojiSize1.Width / 2
        y = i + 1.5 - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jtl
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 28 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jml
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 47 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jtb
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 65 - MojiSize1.Width / 2
        y = i + 1.5 - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.ihh
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 81 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jtm
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 99 - MojiSize1.Width / 2
        y = i + 1.5 - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jtn
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 117 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jto
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 135 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jpy
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 153 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jss
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 171 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

        ' The second header line fills only the columns that have a sub-label. The same two labels
        ' repeat over the 108–144 and 144–180 column pairs.
        i = i + 3
        _currentCode = Messages.jtp
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 28 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jtq
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 47 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.ige
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 81 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jmw
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 117 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jmx
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 135 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jmw
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 153 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
        _currentCode = Messages.jmx
        MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
        x = PenY + 171 - MojiSize1.Width / 2
        y = i - MojiSize1.Height / 2
        g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

        ' After this step i is 25, the 25 mm header height that the bitmap sizing above assumes.
        Pen1.Width = 0.5
        i = i + 3
        g.DrawLine(Pen1, PenY, i, PenY + 180, i)

        ' Only the 20 entries belonging to _pageIndex are drawn, and the loop stops early on a
        ' last, partly filled page.
        For k = (_pageIndex - 1) * 20 To (_pageIndex - 1) * 20 + 19

            If ListBox4.Items.Count - 1 < k Then Exit For
            ' Fields are cleared first so no value from the previous entry survives into this one.
            For j = 0 To 21
                Hitem(j) = ""
            Next
            _currentCode = ListBox4.Items.Item(k).ToString
            ' Each pass takes the text before the first separator and keeps the rest, so fields 1
            ' to 20 are the first 20 values and field 21 is whatever remains. An entry with fewer
            ' than 20 separators makes InStr return 0 and gives Left a length of -1, which raises
            ' an exception.
            For j = 1 To 20
                Hitem(j) = Microsoft.VisualBasic.Left(_currentCode, InStr(_currentCode, Messages.ilj) - 1)
                _currentCode = Mid(_currentCode, InStr(_currentCode, Messages.ilj) + 1)
            Next
            Hitem(21) = _currentCode

            ' A heavy rule separates entries but is skipped above a page's first entry, where the
            ' header's bottom rule already serves. This makes the first entry 21 mm tall and each
            ' later entry 24 mm.
            If k <> (_pageIndex - 1) * 20 Then
                Pen1.Width = 0.5
                i = i + 3
                g.DrawLine(Pen1, PenY, i, PenY + 180, i)
            End If

            ' Right-aligned cells end 5 mm left of a rule (85, 121, 139, 157 and 175 against 90,
            ' 126, 144, 162 and 180). Cells at 99 are centred in the 90–108 column.
            i = i + 3
            _currentCode = Messages.jtr
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 65 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            ' The field 7 and field 11 cells appear only when field 7 parses to a positive number.
            ' Val yields 0 for empty or non-numeric text, so a blank field 7 hides both cells.
            If Val(Hitem(7)) > 0 Then
                _currentCode = Format(Val(Hitem(7)), Messages.ihk)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 85 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = Format(Val(Hitem(11)), Messages.ihk)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 99 - MojiSize1.Width / 2
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If

            ' Val(Hitem(10)) - 1 turns the 1-based number in field 10 into a KabeYoso row index.
            ' Columns 3, 4 and 5 of that row gate the right-hand cells of the entry's first,
            ' second and third rows respectively.
            If Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 3)) > 0 Then
                _currentCode = Format(Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 3)), Messages.ieo)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 121 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = SharedState.KabeYoso(Val(Hitem(10)) - 1, 8)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 139 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

                _currentCode = Format(Val(Hitem(14)), Messages.ieo)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 157 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = Hitem(15)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 175 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If
            ' Thin 0.1 mm rules split the entry's rows only from column 58 rightwards, so the
            ' first four columns act as cells spanning the whole entry. This width stays in effect
            ' for this entry's later row rules.
            Pen1.Width = 0.1
            i = i + 3
            g.DrawLine(Pen1, PenY + 58, i, PenY + 180, i)

            i = i + 3
            _currentCode = Hitem(1)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 5 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Hitem(2)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 15 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

            ' Fields 3 and 4 are stacked 2 mm above and below the row centre in the 20–36 column,
            ' as are fields 5 and 6 in the 36–58 column.
            _currentCode = Format(Val(Hitem(3)), Messages.ihk)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 33 - MojiSize1.Width
            y = i - 2 - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Format(Val(Hitem(4)), Messages.ihk)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 33 - MojiSize1.Width
            y = i + 2 - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

            _currentCode = Hitem(5)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 47 - MojiSize1.Width / 2
            y = i - 2 - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Format(Val(Hitem(6)), Messages.ihk)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 47 - MojiSize1.Width / 2
            y = i + 2 - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Messages.lvh
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 65 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Format(Val(Hitem(8)), Messages.ihk)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 85 - MojiSize1.Width
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            ' Field 12 is shown only when field 8 exceeds 3.5 times field 6 and KabeYoso column 4
            ' is positive. The quotient is a Double, so a field 6 of 0 gives Infinity, which
            ' passes, for a non-zero field 8, or NaN, which fails, when both are 0; neither raises
            ' an error.
            If Val(Hitem(8)) / Val(Hitem(6)) > 3.5 And Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) > 0 Then
                _currentCode = Format(Val(Hitem(12)), Messages.ihk)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 99 - MojiSize1.Width / 2
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If
            ' str5 starts as the string "0" and takes the displayed second-row value only when
            ' that row's cells are drawn, so the total adds 0 when column 4 is not positive.
            Dim str5 As String
            str5 = 0
            If Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) > 0 Then
                ' For code 1, 2 or 3 in column 12, column 4 is scaled by column 7 around a base
                ' set by which label column 1 contains (2.4, 2.8, 3.5 or 3.9, else 0): base +
                ' (value - base) * factor, truncated to hundredths. The +0.01 before Fix stops a
                ' product landing a hair below a whole hundredth from losing it. Example: value
                ' 4.0, factor 0.5 and base 2.4 give 3.2, so 320.01 truncates to 320 and 3.2 is
                ' shown.
                If SharedState.KabeYoso(Val(Hitem(10)) - 1, 12) = 1 Or SharedState.KabeYoso(Val(Hitem(10)) - 1, 12) = 2 Or SharedState.KabeYoso(Val(Hitem(10)) - 1, 12) = 3 Then
                    If InStr(SharedState.KabeYoso(Val(Hitem(10)) - 1, 1), Messages.jth) > 0 Then
                        _currentCode = Format(Fix((((Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) - 2.4) * Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 7))) + 2.4) * 100 + 0.01) / 100, Messages.ieo)
                    ElseIf InStr(SharedState.KabeYoso(Val(Hitem(10)) - 1, 1), Messages.jti) > 0 Then
                        _currentCode = Format(Fix((((Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) - 2.8) * Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 7))) + 2.8) * 100 + 0.01) / 100, Messages.ieo)
                    ElseIf InStr(SharedState.KabeYoso(Val(Hitem(10)) - 1, 1), Messages.jtj) > 0 Then
                        _currentCode = Format(Fix((((Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) - 3.5) * Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 7))) + 3.5) * 100 + 0.01) / 100, Messages.ieo)
                    ElseIf InStr(SharedState.KabeYoso(Val(Hitem(10)) - 1, 1), Messages.jtk) > 0 Then
                        _currentCode = Format(Fix((((Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) - 3.9) * Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 7))) + 3.9) * 100 + 0.01) / 100, Messages.ieo)
                    Else
                        _currentCode = Format((Fix((Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)) * Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 7))) * 100 + 0.01) / 100), Messages.ieo)
                    End If
                Else
                    ' Any other code in column 12 shows column 4 unscaled.
                    _currentCode = Format(Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 4)), Messages.ieo)
                End If


                ' The formatted text, not the raw number, is kept so the total adds exactly the
                ' value printed here.
                str5 = _currentCode
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 121 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                ' This cell is column 11 minus columns 8 and 10, the values printed in the same
                ' column of the first and third rows. The three cells therefore add up to column
                ' 11, which the total row prints; for example 10 - 3 - 2 gives 5.
                _currentCode = CStr(Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 11)) - Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 8)) - Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 10)))
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 139 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

                _currentCode = Format(Val(Hitem(16)), Messages.ieo)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 157 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = Hitem(17)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 175 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If

            i = i + 3
            g.DrawLine(Pen1, PenY + 58, i, PenY + 180, i)

            i = i + 3
            _currentCode = Messages.jtu
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 65 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

            ' The third row mirrors the first: fields 9 and 13 appear only when field 9 is
            ' positive, and the right-hand cells only when KabeYoso column 5 is positive.
            If Val(Hitem(9)) > 0 Then
                _currentCode = Format(Val(Hitem(9)), Messages.ihk)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 85 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = Format(Val(Hitem(13)), Messages.ihk)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 99 - MojiSize1.Width / 2
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If

            If Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 5)) > 0 Then
                _currentCode = Format(Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 5)), Messages.ieo)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 121 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = SharedState.KabeYoso(Val(Hitem(10)) - 1, 10)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 139 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

                _currentCode = Format(Val(Hitem(18)), Messages.ieo)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 157 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
                _currentCode = Hitem(19)
                MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
                x = PenY + 175 - MojiSize1.Width
                y = i - MojiSize1.Height / 2
                g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            End If

            ' Two 3 mm steps follow: the first ends the third row and the second centres the
            ' shaded total row, whose top edge is at i - 3.
            i = i + 3
            i = i + 3

            ' The grey fill covers the 144–180 columns of the total row. It is painted before that
            ' row's text so the text stays on top.
            Brush1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            H1(1) = PenY + 144
            H1(2) = i - 3
            H1(3) = 36
            H1(4) = 6
            g.FillRectangle(Brush1, H1(1), H1(2), H1(3), H1(4))

            _currentCode = Messages.joe
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 65 - MojiSize1.Width / 2
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

            ' Columns 3 and 5 enter the sum even when non-positive and their cells were hidden.
            ' Column 4 enters only through str5, so it adds the scaled, truncated figure printed
            ' in the second row.
            _currentCode = Format(Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 3)) + Val(str5) + Val(SharedState.KabeYoso(Val(Hitem(10)) - 1, 5)), Messages.ieo)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 121 - MojiSize1.Width
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = SharedState.KabeYoso(Val(Hitem(10)) - 1, 11)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 139 - MojiSize1.Width
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)

            _currentCode = Format(Val(Hitem(20)), Messages.ieo)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 157 - MojiSize1.Width
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            _currentCode = Hitem(21)
            MojiSize1 = g.MeasureString(_currentCode, Font1, 5000, SF)
            x = PenY + 175 - MojiSize1.Width
            y = i - MojiSize1.Height / 2
            g.DrawString(_currentCode, Font1, Brushes.Black, x, y)
            ' The rule over the top of the total row runs from column 58 rightwards, still using
            ' the thin pen set earlier in this entry.
            H1(1) = PenY + 58
            H1(2) = i - 3
            H1(3) = PenY + 180
            H1(4) = i - 3
            g.DrawLine(Pen1, H1(1), H1(2), H1(3), H1(4))
        Next k
        ' After the last entry come the heavy bottom border and the outer left and right borders,
        ' then thin column rules. All of them run from Ypoint down to the final cursor, so they
        ' cross the header and every entry.
        Pen1.Width = 0.5
        i = i + 3
        g.DrawLine(Pen1, PenY, i, PenY + 180, i)
        g.DrawLine(Pen1, PenY, Ypoint, PenY, i)
        g.DrawLine(Pen1, PenY + 180, Ypoint, PenY + 180, i)
        Pen1.Width = 0.1
        g.DrawLine(Pen1, PenY + 10, Ypoint, PenY + 10, i)
        g.DrawLine(Pen1, PenY + 20, Ypoint, PenY + 20, i)
        g.DrawLine(Pen1, PenY + 36, Ypoint, PenY + 36, i)
        g.DrawLine(Pen1, PenY + 58, Ypoint, PenY + 58, i)
        g.DrawLine(Pen1, PenY + 72, Ypoint, PenY + 72, i)
        g.DrawLine(Pen1, PenY + 90, Ypoint, PenY + 90, i)
        g.DrawLine(Pen1, PenY + 108, Ypoint, PenY + 108, i)
        g.DrawLine(Pen1, PenY + 126, Ypoint, PenY + 126, i)
        g.DrawLine(Pen1, PenY + 144, Ypoint, PenY + 144, i)
        g.DrawLine(Pen1, PenY + 162, Ypoint, PenY + 162, i)
        ' Releases the GDI objects created here, while the bitmap stays alive as PictureBox1's
        ' image.
        g.Dispose()
        Font1.Dispose()
        Pen1.Dispose()
        Brush1.Dispose()
    End Sub
End Class
End Namespace
