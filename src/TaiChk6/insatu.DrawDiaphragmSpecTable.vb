' Renders two stacked tables onto a Graphics surface. All labels come from
' StructuralCalc.Messages, and all flags and values come from StructuralCalc.SharedState. The
' first table has 27 fixed rows at a 5-unit pitch, optionally followed by a 5-row block driven by
' TokuYukaSiyo. The second table has a centered title, a two-line header and one section per floor
' index, with Kaidate choosing whether indices 3, 2 and 1, only 2 and 1, or only 1 are drawn.
' Every position is an offset from SharedState.PLeft across and from the running _currentY down,
' and grid verticals are drawn last, back up to the saved _startY and _bottomOffset; any runtime
' error diverts to a handler that overprints one large message.
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the diaphragm spec table starting at _currentY and leaves _currentY on the last line
    ''' drawn, so the caller can place what follows. All content comes from
    ''' StructuralCalc.SharedState and StructuralCalc.Messages. The method writes _currentY,
    ''' _startY, _bottomOffset and _currentText.
    ''' </summary>
    Private Sub DrawDiaphragmSpecTable(ByVal g As Graphics)

        ' Half of the 5-unit row pitch. Body text is centered on _currentY + i*5, so subtracting
        ' halfRow from i*5 puts each separator midway between two row centers.
        Dim halfRow As Single
        Dim printFont As Font
        Dim i, yukaCount As Integer
        Dim fontSize As Single
        Dim blackBrush As SolidBrush
        ' Black pen built from an OLE RGB value; its width is switched between 0.3 for heavy outer
        ' rules and 0.1 for inner rules as drawing proceeds.
        Dim linePen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        blackBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        ' The font must exist before On Error is armed, because the handler at L0 calls
        ' printFont.Dispose before creating its own font.
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        Dim hiutiCount As Integer
        Dim x, y As Single
        Dim textFormat As StringFormat = New StringFormat
        Dim textSize As SizeF
        halfRow = 2.5
        ' From here on, any runtime error, such as an index outside one of the SharedState arrays,
        ' jumps to L0 and the rest of both tables is skipped.
        On Error GoTo L0

        fontSize = 9
        ' Every font change disposes the previous Font before creating the next. Sizes used are 9
        ' for most text, 8 for row descriptions and 10.5 for the second table's title.
        printFont.Dispose()
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        linePen.Width = 0.3
        ' _startY keeps the first table's top rule; every vertical line of this table is later
        ' drawn from here down to the final bottom rule.
        _currentY = _currentY + 6
        _startY = _currentY
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        ' Header labels sit in a 5-unit band: their centers are 2.5 below the top rule and 2.5
        ' above the separator drawn after them.
        _currentY = _currentY + 2.5
        _currentText = StructuralCalc.Messages.inr
        textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
        ' Centering subtracts half the measured width, rounded to one decimal, from the column
        ' center. For example, a width of 7.34 gives 3.7, so the text starts at PLeft + 1.3 for
        ' the column centered on 5. The 3000 layout width only matters for wrapping very long
        ' strings.
        x = StructuralCalc.SharedState.PLeft + 5 - Math.Round((textSize.Width / 2), 1)
        y = _currentY - Math.Round((textSize.Height / 2), 1)
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.ins
        textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
        ' Header centers are 5, 15, 95 and 170, and the body rows below reuse the same centers for
        ' their columns.
        x = StructuralCalc.SharedState.PLeft + 15 - Math.Round((textSize.Width / 2), 1)
        y = _currentY - Math.Round((textSize.Height / 2), 1)
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.inu
        textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 95 - Math.Round((textSize.Width / 2), 1)
        y = _currentY - Math.Round((textSize.Height / 2), 1)
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.inv
        textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 170 - Math.Round((textSize.Width / 2), 1)
        y = _currentY - Math.Round((textSize.Height / 2), 1)
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        linePen.Width = 0.1
        ' The thin separator closes the header band; the 2.5 added next puts _currentY on the
        ' center of body row 0.
        _currentY = _currentY + 2.5
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        ' _currentY now stays fixed while the whole 27-row grid is drawn, because every row is
        ' placed at _currentY plus an offset of i*5.
        _currentY = _currentY + 2.5
        ' Rows 0 to 17 take their first-column mark from YukaSiyoBango(0..17). A value of exactly
        ' 1 draws Messages.ilj; anything else draws an empty string, which keeps the
        ' measure-and-draw steps the same for every row.
        For i = 0 To 17
            If StructuralCalc.SharedState.YukaSiyoBango(i) = 1 Then
                _currentText = StructuralCalc.Messages.ilj
            Else
                _currentText = ""
            End If
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 5 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + (i * 5) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i

        ' Rows 18 to 26 (offset 90 is 18*5) take their mark from HiutiSiyoBango(0..8) in the same
        ' way, so the first column covers all 27 rows without a gap.
        For i = 0 To 8
            If StructuralCalc.SharedState.HiutiSiyoBango(i) = 1 Then
                _currentText = StructuralCalc.Messages.ilj
            Else
                _currentText = ""
            End If
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 5 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + 90 + (i * 5) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i


        ' Row numbers 1 to 27 are centered on column 15, one per row.
        For i = 0 To 26
            _currentText = CStr(i + 1)
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 15 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + (i * 5) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i
        ' Descriptions switch to the 8-point font and are left-aligned at PLeft + 32, just right
        ' of the divider at 30.
        fontSize = 8
        printFont.Dispose()
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        For i = 0 To 26
            _currentText = StructuralCalc.Messages.imu
            ' The height used for vertical centering is measured on Messages.imu before the row's
            ' own text is chosen. Every description row is therefore centered with that one
            ' height, whatever its text.
            textSize = g.MeasureString(_currentText, printFont, 2000, textFormat)
            ' Exactly one condition in this If chain matches for each i from 0 to 26, so the imu
            ' text measured above is always replaced before drawing.
            If i = 0 Then _currentText = StructuralCalc.Messages.inw
            If i = 1 Then _currentText = StructuralCalc.Messages.inx
            If i = 2 Then _currentText = StructuralCalc.Messages.iny
            If i = 3 Then _currentText = StructuralCalc.Messages.inz
            If i = 4 Then _currentText = StructuralCalc.Messages.ioa
            If i = 5 Then _currentText = StructuralCalc.Messages.iob
            If i = 6 Then _currentText = StructuralCalc.Messages.ioc
            If i = 7 Then _currentText = StructuralCalc.Messages.iod
            If i = 8 Then _currentText = StructuralCalc.Messages.ioe
            If i = 9 Then _currentText = StructuralCalc.Messages.iof
            If i = 10 Then _currentText = StructuralCalc.Messages.iog
            If i = 11 Then _currentText = StructuralCalc.Messages.ioh
            If i = 12 Then _currentText = StructuralCalc.Messages.ioi
            If i = 13 Then _currentText = StructuralCalc.Messages.ioj
            If i = 14 Then _currentText = StructuralCalc.Messages.iok
            If i = 15 Then _currentText = StructuralCalc.Messages.iol
            If i = 16 Then _currentText = StructuralCalc.Messages.iom
            If i = 17 Then _currentText = StructuralCalc.Messages.ion
            If i = 18 Then _currentText = StructuralCalc.Messages.ioo
            If i = 19 Then _currentText = StructuralCalc.Messages.iop
            If i = 20 Then _currentText = StructuralCalc.Messages.ioq
            If i = 21 Then _currentText = StructuralCalc.Messages.ior
            If i = 22 Then _currentText = StructuralCalc.Messages.ios
            If i = 23 Then _currentText = StructuralCalc.Messages.iot
            If i = 24 Then _currentText = StructuralCalc.Messages.iou
            If i = 25 Then _currentText = StructuralCalc.Messages.iov
            If i = 26 Then _currentText = StructuralCalc.Messages.iow
            x = StructuralCalc.SharedState.PLeft + 32
            y = _currentY + (i * 5) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i
        ' Back to 9 points for the value column, the stacked labels and the rest of the first
        ' table.
        fontSize = 9
        printFont.Dispose()
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        ' Values are centered on column 170. Some messages appear on more than one row (ipc on
        ' rows 5 and 13; ipf on 8, 14 and 20; iph on 10 and 23; ipj on 12 and 24), so editing one
        ' message changes every row that uses it.
        For i = 0 To 26
            If i = 0 Then _currentText = StructuralCalc.Messages.iox
            If i = 1 Then _currentText = StructuralCalc.Messages.ioy
            If i = 2 Then _currentText = StructuralCalc.Messages.ioz
            If i = 3 Then _currentText = StructuralCalc.Messages.ipa
            If i = 4 Then _currentText = StructuralCalc.Messages.ipb
            If i = 5 Then _currentText = StructuralCalc.Messages.ipc
            If i = 6 Then _currentText = StructuralCalc.Messages.ipd
            If i = 7 Then _currentText = StructuralCalc.Messages.ipe
            If i = 8 Then _currentText = StructuralCalc.Messages.ipf
            If i = 9 Then _currentText = StructuralCalc.Messages.ipg
            If i = 10 Then _currentText = StructuralCalc.Messages.iph
            If i = 11 Then _currentText = StructuralCalc.Messages.ipi
            If i = 12 Then _currentText = StructuralCalc.Messages.ipj
            If i = 13 Then _currentText = StructuralCalc.Messages.ipc
            If i = 14 Then _currentText = StructuralCalc.Messages.ipf
            If i = 15 Then _currentText = StructuralCalc.Messages.ipk
            If i = 16 Then _currentText = StructuralCalc.Messages.ipl
            If i = 17 Then _currentText = StructuralCalc.Messages.ipm
            If i = 18 Then _currentText = StructuralCalc.Messages.ipn
            If i = 19 Then _currentText = StructuralCalc.Messages.ipo
            If i = 20 Then _currentText = StructuralCalc.Messages.ipf
            If i = 21 Then _currentText = StructuralCalc.Messages.ipp
            If i = 22 Then _currentText = StructuralCalc.Messages.ipq
            If i = 23 Then _currentText = StructuralCalc.Messages.iph
            If i = 24 Then _currentText = StructuralCalc.Messages.ipj
            If i = 25 Then _currentText = StructuralCalc.Messages.ipr
            If i = 26 Then _currentText = StructuralCalc.Messages.ips
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 170 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + (i * 5) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i

        ' The column centered on 25 holds three stacked labels at a 3-unit pitch instead of the
        ' 5-unit row pitch. This first stack has six lines from the row 0 center down to 15 below
        ' it, beginning and ending with ipt.
        For i = 0 To 5
            If i = 0 Then _currentText = StructuralCalc.Messages.ipt
            If i = 1 Then _currentText = StructuralCalc.Messages.ipu
            If i = 2 Then _currentText = StructuralCalc.Messages.ipv
            If i = 3 Then _currentText = StructuralCalc.Messages.ipw
            If i = 4 Then _currentText = StructuralCalc.Messages.ipx
            If i = 5 Then _currentText = StructuralCalc.Messages.ipt
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 25 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + (i * 3) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i

        ' The second stack begins at offset 65, the center of row 13, and its seven lines reach 18
        ' units further down.
        For i = 0 To 6
            If i = 0 Then _currentText = StructuralCalc.Messages.ipt
            If i = 1 Then _currentText = StructuralCalc.Messages.ipu
            If i = 2 Then _currentText = StructuralCalc.Messages.ipv
            If i = 3 Then _currentText = StructuralCalc.Messages.ipw
            If i = 4 Then _currentText = StructuralCalc.Messages.ipy
            If i = 5 Then _currentText = StructuralCalc.Messages.ipz
            If i = 6 Then _currentText = StructuralCalc.Messages.ipt
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 25 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + 65 + (i * 3) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i

        ' The third stack begins at offset 90, the center of row 18, the first row whose mark
        ' comes from HiutiSiyoBango.
        For i = 0 To 6
            If i = 0 Then _currentText = StructuralCalc.Messages.iqa
            If i = 1 Then _currentText = StructuralCalc.Messages.iqb
            If i = 2 Then _currentText = StructuralCalc.Messages.iqc
            If i = 3 Then _currentText = StructuralCalc.Messages.iqd
            If i = 4 Then _currentText = StructuralCalc.Messages.iqe
            If i = 5 Then _currentText = StructuralCalc.Messages.iqf
            If i = 6 Then _currentText = StructuralCalc.Messages.ipt
            textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
            x = StructuralCalc.SharedState.PLeft + 25 - Math.Round((textSize.Width / 2), 1)
            y = _currentY + 90 + (i * 3) - Math.Round((textSize.Height / 2), 1)
            Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        Next i
        linePen.Width = 0.1
        ' Separators at i*5 - 2.5 for i = 1 to 26 fall between neighboring rows. Each is split
        ' into two segments, 0 to 20 and 30 to 180, leaving the 20 to 30 band open so a stacked
        ' label can run across several rows.
        For i = 1 To 26
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY + (i * 5) - halfRow, StructuralCalc.SharedState.PLeft + 20, _currentY + (i * 5) - halfRow)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 30, _currentY + (i * 5) - halfRow, StructuralCalc.SharedState.PLeft + 180, _currentY + (i * 5) - halfRow)
        Next i
        ' These two full-width rules close the open band between the stacks. The first, at 62.5
        ' (65 - 2.5), lies between rows 12 and 13; the second, at 87.5 (90 - 2.5), lies between
        ' rows 17 and 18.
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY + halfRow + 60, StructuralCalc.SharedState.PLeft + 180, _currentY + halfRow + 60)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY + halfRow + 85, StructuralCalc.SharedState.PLeft + 180, _currentY + halfRow + 85)
        linePen.Width = 0.3
        ' 2.5 + 130 equals 26*5 + 2.5, the lower edge of row 26, where the heavy bottom rule goes.
        _currentY = _currentY + halfRow + 130
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        ' The empty Then branch makes this a negated test. When no TokuYukaSiyo(0..4, 1) parses to
        ' a positive number, the first table ends here and its verticals are drawn now. Val yields
        ' 0 for text with no leading number, so blank entries count as absent.
        If Val(StructuralCalc.SharedState.TokuYukaSiyo(0, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(1, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(2, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(3, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(4, 1)) > 0 Then
        Else
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _startY, StructuralCalc.SharedState.PLeft, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 180, _startY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            linePen.Width = 0.1
            ' Thin inner dividers at 10, 20, 30 and 160 separate the mark, number, stacked-label,
            ' description and value columns.
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 10, _startY, StructuralCalc.SharedState.PLeft + 10, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 20, _startY, StructuralCalc.SharedState.PLeft + 20, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 30, _startY, StructuralCalc.SharedState.PLeft + 30, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 160, _startY, StructuralCalc.SharedState.PLeft + 160, _currentY)
        End If
        ' When the same test passes, a 5-row block is appended below the heavy rule. The verticals
        ' are drawn only after that block, so they span both parts.
        If Val(StructuralCalc.SharedState.TokuYukaSiyo(0, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(1, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(2, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(3, 1)) > 0 Or _
           Val(StructuralCalc.SharedState.TokuYukaSiyo(4, 1)) > 0 Then
            ' Row 0 of the extra block is centered 2.5 below the heavy rule, with the same 5-unit
            ' pitch. In this block, centering uses the unrounded half width.
            _currentY = _currentY + 2.5
            fontSize = 9
            printFont.Dispose()
            printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
            ' Marks come from YukaSiyoBango(19..23); subtracting 19 puts index 19 on row 0.
            For i = 19 To 23
                If StructuralCalc.SharedState.YukaSiyoBango(i) = 1 Then
                    _currentText = StructuralCalc.Messages.ilj
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 5 - (textSize.Width / 2)
                y = _currentY + ((i - 19) * 5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
            ' Row numbers are i + 14 for i = 17 to 21, so this block is numbered 31 to 35.
            For i = 17 To 21
                _currentText = CStr(i + 14)
                textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 15 - (textSize.Width / 2)
                y = _currentY + ((i - 17) * 5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
            fontSize = 8
            printFont.Dispose()
            printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
            ' As in the main grid, the height for centering the five names is measured once on
            ' Messages.imu.
            _currentText = StructuralCalc.Messages.imu
            textSize = g.MeasureString(_currentText, printFont, 2000, textFormat)
            For i = 1 To 5
                ' Row names come from column 0 of TokuYukaSiyo and are drawn as stored, empty
                ' entries included.
                _currentText = StructuralCalc.SharedState.TokuYukaSiyo(i - 1, 0)
                x = StructuralCalc.SharedState.PLeft + 32
                y = _currentY + ((i - 1) * 5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
            fontSize = 9
            printFont.Dispose()
            printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
            For i = 1 To 5
                ' A value is drawn only where column 1 parses to a positive number; it is
                ' formatted with the pattern Messages.ieo() returns. Other rows leave the value
                ' cell blank.
                If Val(StructuralCalc.SharedState.TokuYukaSiyo(i - 1, 1)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.TokuYukaSiyo(i - 1, 1)), StructuralCalc.Messages.ieo())
                    textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
                    x = StructuralCalc.SharedState.PLeft + 170 - (textSize.Width / 2)
                    y = _currentY + ((i - 1) * 5) - textSize.Height / 2
                    Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
            Next i
            ' The stacked label for the extra block has six lines at the 3-unit pitch, starting at
            ' the row 0 center.
            For i = 0 To 5
                If i = 0 Then _currentText = StructuralCalc.Messages.iqg
                If i = 1 Then _currentText = StructuralCalc.Messages.iqh
                If i = 2 Then _currentText = StructuralCalc.Messages.iqd
                If i = 3 Then _currentText = StructuralCalc.Messages.iqe
                If i = 4 Then _currentText = StructuralCalc.Messages.iqf
                If i = 5 Then _currentText = StructuralCalc.Messages.ipt
                textSize = g.MeasureString(_currentText, printFont, 3000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 25 - (textSize.Width / 2)
                y = _currentY + (i * 3) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
            linePen.Width = 0.1
            ' Four split separators divide the five rows, with the same 20 to 30 gap as the main
            ' grid.
            For i = 1 To 4
                g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY + (i * 5) - halfRow, StructuralCalc.SharedState.PLeft + 20, _currentY + (i * 5) - halfRow)
                g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 30, _currentY + (i * 5) - halfRow, StructuralCalc.SharedState.PLeft + 180, _currentY + (i * 5) - halfRow)
            Next i
            linePen.Width = 0.3
            ' 2.5 + 20 equals 4*5 + 2.5, the lower edge of row 4 of the extra block.
            _currentY = _currentY + halfRow + 20
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            ' Starting from _startY, these verticals run through the main grid and the extra block
            ' in one stroke.
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _startY, StructuralCalc.SharedState.PLeft, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 180, _startY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            linePen.Width = 0.1
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 10, _startY, StructuralCalc.SharedState.PLeft + 10, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 20, _startY, StructuralCalc.SharedState.PLeft + 20, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 30, _startY, StructuralCalc.SharedState.PLeft + 30, _currentY)
            g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 160, _startY, StructuralCalc.SharedState.PLeft + 160, _currentY)
        End If
        linePen.Width = 0.3
        ' The second table starts 4 below the first. _startY is moved to its top rule here, which
        ' is why the first table's verticals must already be drawn.
        _currentY = _currentY + 4
        _startY = _currentY
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3
        fontSize = 10.5
        printFont.Dispose()
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        ' The title is drawn at 10.5 points and, like all later text, measured with a 5000 layout
        ' width.
        _currentText = StructuralCalc.Messages.iqi
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' The title is centered across the full 180 width. For example, a title 60 wide starts at
        ' PLeft + 60.
        x = StructuralCalc.SharedState.PLeft + ((180 - textSize.Width) / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        fontSize = 9
        printFont.Dispose()
        printFont = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, fontSize)
        linePen.Width = 0.1
        _currentY = _currentY + 3
        ' _bottomOffset keeps the rule under the title. The inner dividers are drawn from it, so
        ' the title row stays one undivided cell.
        _bottomOffset = _currentY
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Header labels are centered on 10, 30, 50, 70, 90, 110, 130 and 160. These are the
        ' centers of the columns bounded by the dividers drawn at the end; the last column spans
        ' 140 to 180.
        _currentText = StructuralCalc.Messages.iqj
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 10 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqk
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 30 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iql
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 50 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqm
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 70 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqn
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 90 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqo
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 110 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqp
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 130 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = StructuralCalc.Messages.iqq
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 160 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The second header line sits 4 below the first.
        _currentY = _currentY + 4
        _currentText = StructuralCalc.Messages.iqr
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 30 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' This reuses textSize from measuring iqr, so both copies of iqr, under columns 30 and
        ' 110, are centered identically.
        x = StructuralCalc.SharedState.PLeft + 110 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The rule under the header closes it; each floor section then begins 2.5 below the rule
        ' above it.
        _currentY = _currentY + 2.5
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        ' Kaidate decides where the floor sections start; they are drawn in descending index
        ' order. A value of 0 jumps to the index 1 section, 1 starts at index 2, and any other
        ' value starts at index 3 and falls through to 2 and 1.
        If StructuralCalc.SharedState.Kaidate = 0 Then
            GoTo L110
        ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
            GoTo L100
        End If
        ' yukaCount counts the positive YukaSeinoM3(3, 0..20) entries and hiutiCount counts the
        ' positive HiutiSeinoM3(3, 0..6) entries. The detail loop reads indices 0 to yukaCount -
        ' 1, so it shows the intended entries only when the positive ones come first.
        yukaCount = 0
        For i = 0 To 20
            If Val(StructuralCalc.SharedState.YukaSeinoM3(3, i)) > 0 Then
                yukaCount = yukaCount + 1
            End If
        Next i
        hiutiCount = 0
        For i = 0 To 6
            If Val(StructuralCalc.SharedState.HiutiSeinoM3(3, i)) > 0 Then
                hiutiCount = hiutiCount + 1
            End If
        Next i
        ' The section label and the YukabaiMenseki value go on the section's first line.
        _currentY = _currentY + 2.5
        _currentText = StructuralCalc.Messages.hqc
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 10 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(StructuralCalc.SharedState.YukabaiMenseki(3), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' This value is right-aligned: subtracting the full measured width makes the number end at
        ' PLeft + 35.
        x = StructuralCalc.SharedState.PLeft + 35 - textSize.Width
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' One line is drawn per counted Yuka entry, at a 3.5-unit pitch. The Hiuti value with the
        ' same index goes beside it, so Hiuti entries at yukaCount or beyond are not drawn,
        ' although hiutiCount still sets the height.
        If yukaCount > 0 Then
            For i = 0 To yukaCount - 1
                ' A zero or non-numeric value prints as a blank cell rather than a formatted zero.
                If Val(StructuralCalc.SharedState.YukaSeinoM1(3, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(3, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 50 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                If Val(StructuralCalc.SharedState.HiutiSeinoM1(3, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.HiutiSeinoM1(3, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 70 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' The column at 90 shows the sum of both values, with non-numeric parts counting
                ' as 0. For example, 1.5 and 2 give 3.5 before formatting.
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(3, i)) + Val(StructuralCalc.SharedState.HiutiSeinoM1(3, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 90 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' The M2 and M3 values are right-aligned at 115 and 135 and are always formatted,
                ' so zero is printed here, unlike in the columns at 50 and 70.
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM2(3, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 115 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM3(3, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 135 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
        End If
        ' Yukabairitu(3, 4) is printed once, on the first line of the section, centered in the
        ' last column.
        _currentText = Format(Val(StructuralCalc.SharedState.Yukabairitu(3, 4)), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 160 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The section grows by 3.5 per line of the larger count. For example, yukaCount 2 and
        ' hiutiCount 4 add 14, so the closing rule lands 16.5 below the previous one.
        If yukaCount > hiutiCount Then
            _currentY = _currentY + (3.5 * yukaCount)
        Else
            _currentY = _currentY + (3.5 * hiutiCount)
        End If
        ' If both counts are zero, the section height would only be the 2.5 added at its start.
        ' Adding another 2.5 keeps a 5-unit band around the label line.
        If yukaCount = 0 And hiutiCount = 0 Then
            _currentY = _currentY + 2.5
        End If
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
' This is reached directly when Kaidate is 1, or by falling through from the index 3 section. The
' layout is the same, using index 2 of each array.
L100:
        yukaCount = 0
        For i = 0 To 20
            If Val(StructuralCalc.SharedState.YukaSeinoM3(2, i)) > 0 Then
                yukaCount = yukaCount + 1
            End If
        Next i
        hiutiCount = 0
        For i = 0 To 6
            If Val(StructuralCalc.SharedState.HiutiSeinoM3(2, i)) > 0 Then
                hiutiCount = hiutiCount + 1
            End If
        Next i
        ' As above, the label, area and bairitu value share the first line, and detail lines
        ' follow at 3.5.
        _currentY = _currentY + 2.5
        _currentText = StructuralCalc.Messages.hqa
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 10 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(StructuralCalc.SharedState.YukabaiMenseki(2), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 35 - textSize.Width
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If yukaCount > 0 Then
            For i = 0 To yukaCount - 1
                If Val(StructuralCalc.SharedState.YukaSeinoM1(2, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(2, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 50 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                If Val(StructuralCalc.SharedState.HiutiSeinoM1(2, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.HiutiSeinoM1(2, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 70 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(2, i)) + Val(StructuralCalc.SharedState.HiutiSeinoM1(2, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 90 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM2(2, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 115 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM3(2, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 135 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
        End If
        _currentText = Format(Val(StructuralCalc.SharedState.Yukabairitu(2, 4)), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 160 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If yukaCount > hiutiCount Then
            _currentY = _currentY + (3.5 * yukaCount)
        Else
            _currentY = _currentY + (3.5 * hiutiCount)
        End If
        If yukaCount = 0 And hiutiCount = 0 Then
            _currentY = _currentY + 2.5
        End If
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
' This is reached directly when Kaidate is 0. The index 1 section is always the last one drawn and
' closes the table.
L110:
        yukaCount = 0
        For i = 0 To 20
            If StructuralCalc.SharedState.YukaSeinoM3(1, i) > 0 Then
                yukaCount = yukaCount + 1
            End If
        Next i
        hiutiCount = 0
        For i = 0 To 6
            If StructuralCalc.SharedState.HiutiSeinoM3(1, i) > 0 Then
                hiutiCount = hiutiCount + 1
            End If
        Next i
        ' Same layout as the earlier sections, using index 1 of each array.
        _currentY = _currentY + 2.5
        _currentText = StructuralCalc.Messages.hpy
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 10 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        _currentText = Format(StructuralCalc.SharedState.YukabaiMenseki(1), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 35 - textSize.Width
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If yukaCount > 0 Then
            For i = 0 To yukaCount - 1
                If Val(StructuralCalc.SharedState.YukaSeinoM1(1, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(1, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 50 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                If Val(StructuralCalc.SharedState.HiutiSeinoM1(1, i)) > 0 Then
                    _currentText = Format(Val(StructuralCalc.SharedState.HiutiSeinoM1(1, i)), StructuralCalc.Messages.ieo())
                Else
                    _currentText = ""
                End If
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 70 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM1(1, i)) + Val(StructuralCalc.SharedState.HiutiSeinoM1(1, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 90 - (textSize.Width / 2)
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM2(1, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 115 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(Val(StructuralCalc.SharedState.YukaSeinoM3(1, i)), StructuralCalc.Messages.ieo())
                textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
                x = StructuralCalc.SharedState.PLeft + 135 - textSize.Width
                y = _currentY + (i * 3.5) - textSize.Height / 2
                Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Next i
        End If
        ' The index 1 bairitu value sits on the first line of this last section.
        _currentText = Format(Val(StructuralCalc.SharedState.Yukabairitu(1, 4)), StructuralCalc.Messages.ieo())
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 160 - (textSize.Width / 2)
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The heavy pen is chosen before the closing rule because this section ends the second
        ' table.
        linePen.Width = 0.3
        If yukaCount > hiutiCount Then
            _currentY = _currentY + (3.5 * yukaCount)
        Else
            _currentY = _currentY + (3.5 * hiutiCount)
        End If
        If yukaCount = 0 And hiutiCount = 0 Then
            _currentY = _currentY + 2.5
        End If
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        ' The outer verticals run from _startY, the rule above the title, down to the closing
        ' rule.
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft, _startY, StructuralCalc.SharedState.PLeft, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 180, _startY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' Thin dividers every 20 units from 20 to 140 start at _bottomOffset, so they skip the
        ' title row.
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 20, _bottomOffset, StructuralCalc.SharedState.PLeft + 20, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 40, _bottomOffset, StructuralCalc.SharedState.PLeft + 40, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 60, _bottomOffset, StructuralCalc.SharedState.PLeft + 60, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 80, _bottomOffset, StructuralCalc.SharedState.PLeft + 80, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 100, _bottomOffset, StructuralCalc.SharedState.PLeft + 100, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 120, _bottomOffset, StructuralCalc.SharedState.PLeft + 120, _currentY)
        g.DrawLine(linePen, StructuralCalc.SharedState.PLeft + 140, _bottomOffset, StructuralCalc.SharedState.PLeft + 140, _currentY)

        ' Footnotes sit 3 below the table, left-aligned at PLeft + 20, with 3.5 between lines.
        ' Their number follows Kaidate: 0 gives iqs only, 1 gives iqt and iqu, and any other value
        ' gives iqt, iqv and iqw. _currentY ends on the last footnote's center.
        _currentY = _currentY + 3
        If StructuralCalc.SharedState.Kaidate = 0 Then
            _currentText = StructuralCalc.Messages.iqs
        Else
            _currentText = StructuralCalc.Messages.iqt
        End If
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 20
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' Each exit path disposes the font, brush and pen before leaving.
        If StructuralCalc.SharedState.Kaidate = 0 Then
            printFont.Dispose()
            blackBrush.Dispose()
            linePen.Dispose()
            Exit Sub
        End If
        _currentY = _currentY + 3.5
        If StructuralCalc.SharedState.Kaidate = 1 Then
            _currentText = StructuralCalc.Messages.iqu
        Else
            _currentText = StructuralCalc.Messages.iqv
        End If
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 20
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        If StructuralCalc.SharedState.Kaidate = 1 Then
            printFont.Dispose()
            blackBrush.Dispose()
            linePen.Dispose()
            Exit Sub
        End If
        _currentY = _currentY + 3.5
        _currentText = StructuralCalc.Messages.iqw
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        x = StructuralCalc.SharedState.PLeft + 20
        y = _currentY - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        ' This is the end of the normal path when Kaidate is neither 0 nor 1. Exit Sub keeps
        ' control from running into the error handler below.
        printFont.Dispose()
        blackBrush.Dispose()
        linePen.Dispose()
        Exit Sub
' The handler leaves whatever was already drawn on the surface, overprints one message, and leaves
' _currentY wherever the failing step left it.
L0:
        fontSize = 72
        printFont.Dispose()
        ' The handler's font family is named by Messages.ә, at 72 points bold.
        printFont = New System.Drawing.Font(StructuralCalc.Messages.ә, fontSize, FontStyle.Bold)
        _currentText = StructuralCalc.Messages.iqx
        textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
        ' The message is centered on the fixed x position 105, not relative to PLeft, and
        ' vertically on PTop + 140. It is drawn in silver.
        x = 85 + 20 - (textSize.Width / 2)
        y = StructuralCalc.SharedState.PTop + 140 - textSize.Height / 2
        Call g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
        printFont.Dispose()
        blackBrush.Dispose()
        linePen.Dispose()
    End Sub

End Class
End Namespace
