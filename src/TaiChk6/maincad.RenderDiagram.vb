Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the joint-check table into a new bitmap shown by ShigutiSubBord. If the displayed axis
    ''' passes its equal-width test, one table is drawn from KenkokuSetugo1. Otherwise two tables
    ''' are stacked: the first from KenkokuSetugo2, the second from KenkokuSetugo1. The label column
    ''' runs from x 10 to 100, and column k runs from 100 + (k - 1) * 45 to 100 + k * 45.
    ''' </summary>
    Private Sub RenderDiagram()
        ' gkr is reused for every shaded column of both tables. Each fill sets X, Y, Width and
        ' Height before FillRectangle, so nothing from an earlier column carries over into the
        ' next rectangle.
        Dim gkr As Rectangle
        ' Bmp is handed to ShigutiSubBord and is not disposed in this method. It stays the board's
        ' image until a later call replaces it and disposes it as oldImage.
        Dim Bmp As Bitmap
        ' k0x2 is the running vertical cursor in pixels. Each table row advances it by 20: 10
        ' before the text and 10 before the rule beneath it.
        Dim k0x2 As Object
        ' uFont is created only after the Kaidate test. From that point on, every exit disposes it
        ' together with sf and teki2bs.
        Dim uFont As System.Drawing.Font
        ' i drives only the shading loop of the first table. Every other loop declares its own k.
        Dim i As Integer
        ' highx holds the y of the current table's top rule, where the vertical grid lines start.
        Dim highx As Object
        ' highy is 1 or 2 depending on which array supplied the current header label.
        Dim highy As Object
        ' pHighy becomes 1 when any column of the second table is shaded.
        Dim pHighy As Integer = 0
        ' The brush is created before any exit. That is why the Kaidate exit and the two size
        ' checks dispose it, even though nothing was painted with it.
        Dim teki2bs As SolidBrush
        ' strPosX and strPosY are the Single positions shared by every DrawString call. Nearly
        ' every cell sets both just before it draws.
        Dim strPosX As Single
        Dim strPosY As Single
        ' sf is passed only as the format argument of MeasureString. The DrawString calls take a
        ' plain point and no format.
        Dim sf As StringFormat
        ' textSize holds the most recent measurement. Its Width right-aligns or centres a cell in
        ' its column, and its Height centres text vertically on the cursor row.
        Dim textSize As SizeF
        ' str1 is the single text buffer for titles, row labels, headers and cell values. Each
        ' DrawString draws whatever str1 holds at that moment, so every path that reaches a draw
        ' must assign it first.
        Dim str1 As String
        ' str2 carries field 15 of KenkokuSetugo1 for the current column. It is reset to "" for
        ' each column, so a field 15 that Val reads as nonzero is compared as an empty string.
        Dim str2 As String = ""
        ' str3 starts empty and is set exactly once, right after the title is chosen.
        Dim str3 As String = ""
        ' strM0 is the KenkokuSetugo2 counterpart of str2. It filters columns only in the first of
        ' two stacked tables.
        Dim strM0 As String = ""
        ' Light pink fill used to shade flagged connection columns.
        teki2bs = New SolidBrush(ColorTranslator.FromOle(RGB(255, 208, 255)))

        ' MarkIntersections runs first, before the board is sized and before the Kaidate exit. It
        ' therefore runs on every call, including calls where no table is drawn.
        MarkIntersections()
        ' The board is made visible and given a white background before any early exit, so these
        ' two settings apply on every path through the method.
        ShigutiSubBord.Visible = True
        ShigutiSubBord.BackColor = System.Drawing.Color.White

        ' The width is the larger of 493 and 147 plus 45 per connection column. Seven columns give
        ' 462, so 493 is used; eight columns give 507.
        If 493 > (147 + SharedState.KenkokuSetugoCount * 45) Then
            ShigutiSubBord.Width = 493
        Else
            ' Ten columns give 147 + 450 = 597, while the rules end at 100 + 10 * 45 = 550. From
            ' eight columns up, this leaves a 47-pixel margin on the right of every rule; below
            ' eight the fixed 493 leaves more.
            ShigutiSubBord.Width = 147 + SharedState.KenkokuSetugoCount * 45
        End If

        ' VB evaluates And before Or, so this is the X test, or else the Y test together with
        ' HariYWidth2 = 0. Only these two cases get the short heights. Every other case, including
        ' any AxisDisplay 3, is sized for two stacked tables, with extra room when TasetuTiku is
        ' 2.
        If (((SharedState.AxisDisplay = 1) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) And (SharedState.HariXWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 2) And (SharedState.YWidth2(0) = SharedState.YWidth2(1))) And (SharedState.HariYWidth2 = 0) Then
            ' TasetuTiku 2 adds 60 pixels to the short board (305 against 245) and 80 to the tall
            ' one (580 against 500).
            If SharedState.TasetuTiku = 2 Then
                ShigutiSubBord.Height = 305
            Else
                ShigutiSubBord.Height = 245
            End If
        Else
            If SharedState.TasetuTiku = 2 Then
                ShigutiSubBord.Height = 580
            Else
                ShigutiSubBord.Height = 500
            End If
        End If
        ' The sizing above happens before this exit, so the sub board keeps its new size even
        ' though nothing is drawn on it.
        If SharedState.Kaidate = 2 Then
            ' Only the brush exists at this point. The font, the string format and the graphics
            ' object are created further down, so there is nothing else to dispose.
            ShigutiMainBord.Visible = False
            teki2bs.Dispose()
            Exit Sub
        End If
        ' The family name comes from Messages.ә() and the size is 9 points. Every string in both
        ' tables, including the closing notes, is drawn in this one font.
        uFont = New System.Drawing.Font(Messages.ә(), 9, FontStyle.Regular)

        ' sf is created before the size checks so those exits can dispose it along with the font
        ' and the brush.
        sf = New StringFormat
        ' New Bitmap throws for a zero or negative size, so the drawing is abandoned instead.
        If ShigutiSubBord.Width < 10 Then
            teki2bs.Dispose()
            uFont.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        If ShigutiSubBord.Height < 10 Then
            teki2bs.Dispose()
            uFont.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        ' The bitmap takes the board's final size, so anything drawn outside it is clipped. With
        ' eight columns, the horizontal rules end at x 460 on a 507-pixel-wide bitmap.
        Bmp = New Bitmap(ShigutiSubBord.Width, ShigutiSubBord.Height)
        ' The old image is read before the swap and disposed only after the board points at the
        ' new bitmap. The board therefore never holds a disposed image. On the first call there is
        ' no old image, and nothing is disposed.
        Dim oldImage As Image = ShigutiSubBord.Image
        ShigutiSubBord.Image = Bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' exo draws into the bitmap just assigned as the board's image, so everything below lands
        ' in that image.
        exo = Graphics.FromImage(ShigutiSubBord.Image)
        ' The hint smooths all text drawn through exo. It has no effect on the rules or the
        ' shading fills.
        exo.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        ' Every branch starts at the same y of 4; only the title differs. ivo() marks a table
        ' built from KenkokuSetugo1, and iwf() the first of two tables, built from KenkokuSetugo2.
        If ((SharedState.AxisDisplay = 1) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) And (SharedState.HariXWidth2 = 0) Then
            ' k0x2 is an Object, so with Option Strict Off the boxed Integer stored here makes
            ' every later addition to it, and every DrawLine call that takes it, resolve at run
            ' time.
            k0x2 = 4
            str1 = Messages.ivo()
        ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.YWidth2(0) = SharedState.YWidth2(1))) And (SharedState.HariYWidth2 = 0)) Then
            k0x2 = 4
            str1 = Messages.ivo()
        ElseIf SharedState.AxisDisplay = 3 And (((SharedState.NanameSinData(SharedState.NTori, 0) = 3) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Or _
                ((SharedState.NanameSinData(SharedState.NTori, 0) = 4) And (SharedState.YWidth2(0) = SharedState.YWidth2(1)))) Then
            k0x2 = 4
            str1 = Messages.ivo()
        Else
            k0x2 = 4
            ' The iwf() title, and with it the two-table layout, covers unequal widths, a nonzero
            ' Hari width on AxisDisplay 1 or 2, AxisDisplay 3 when NanameSinData is neither 3 nor
            ' 4 or its axis widths differ, and any other AxisDisplay value.
            str1 = Messages.iwf()
        End If
        ' str3 keeps the title, so the note under the table can still tell which table kind was
        ' drawn after str1 has been reused.
        str3 = str1
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        ' Unlike the row labels below, which are centred on the cursor, the title is placed with
        ' its top edge at y 4. It fills the 17-pixel band above the top rule at 21.
        strPosY = k0x2
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        ' The empty branches mirror the title tests. Shading applies only to the first of two
        ' tables, for columns flagged by field 19 of KenkokuSetugo2.
        If ((SharedState.AxisDisplay = 1) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) And (SharedState.HariXWidth2 = 0) Then
        ElseIf ((SharedState.AxisDisplay = 2) And (SharedState.YWidth2(0) = SharedState.YWidth2(1))) And (SharedState.HariYWidth2 = 0) Then
        ElseIf (SharedState.AxisDisplay = 3) And (((SharedState.NanameSinData(SharedState.NTori, 0) = 3) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Or _
                ((SharedState.NanameSinData(SharedState.NTori, 0) = 4) And (SharedState.YWidth2(0) = SharedState.YWidth2(1)))) Then
        Else
            ' With no connections the shading loop is skipped entirely, and the table has only its
            ' label column.
            If SharedState.KenkokuSetugoCount > 0 Then
                For i = 1 To SharedState.KenkokuSetugoCount
                    ' Only a field 19 value equal to 1 shades the column. Any other value leaves
                    ' it unshaded.
                    If SharedState.KenkokuSetugo2(i, 19) = 1 Then
                        ' Column i spans 100 + (i - 1) * 45 to 100 + i * 45. For i = 3 the fill
                        ' runs from x 190 to 235, exactly between that column's grid lines.
                        gkr.X = 100 + (i - 1) * 45
                        ' k0x2 is 4 here, so Y is 21, the height of the top rule drawn next. The
                        ' fill is painted before the rules and text, so they appear on top of it.
                        gkr.Y = k0x2 + 17
                        gkr.Width = 45
                        If SharedState.TasetuTiku = 2 Then
                            ' The shading covers the whole data area of the first table. Eight
                            ' 20-pixel rows (ivp through iwb) make 160 pixels, and the two extra
                            ' rows drawn when TasetuTiku is 2 bring it to 200.
                            gkr.Height = 200
                        Else
                            gkr.Height = 160
                        End If
                        ' The fill reaches from the top rule to the bottom rule of the first
                        ' table: from 21 to 181, or to 221 when the two extra rows are drawn.
                        exo.FillRectangle(teki2bs, gkr)
                    End If
                Next
            End If
        End If
        ' highx remembers this rule so the vertical grid lines drawn after the last row start
        ' here.
        k0x2 = k0x2 + 17
        highx = k0x2
        ' Rules span the label column plus 45 pixels per connection. With no connections, only the
        ' label column is ruled.
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)
        ' The cursor is now at 31, halfway between the top rule at 21 and the rule that will close
        ' the header row at 41.
        k0x2 = k0x2 + 10

        ' ivp() labels the header row, which holds one axis name per column above the numeric
        ' rows.
        str1 = Messages.ivp()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        ' A 14-pixel-high label gives 31 - 7 = 24, so it fills 24 to 38 inside the band from 21 to
        ' 41.
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        ' With no connections this row, like every other row, shows only its label.
        If SharedState.KenkokuSetugoCount <> 0 Then
            ' highy is cleared once, before the loop. Each branch that reaches a draw sets it to 1
            ' or 2, and the 0.8 check after the draw reads it.
            highy = 0
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                ' Field 15 is compared with isr() only when Val reads it as zero, meaning it does
                ' not begin with a nonzero number. Otherwise the string stays empty. strM0 comes
                ' from KenkokuSetugo2 and str2 from KenkokuSetugo1; the branch below decides which
                ' of the two filters this column.
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                ' The first two branches match exactly the cases that chose the ivo() title, so a
                ' single table reads only KenkokuSetugo1. The last two branches are reached only
                ' in the two-table case and read KenkokuSetugo2.
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    ' A skipped column still keeps its slot, because every x position is computed
                    ' from k. Later columns therefore stay between their own grid lines.
                    If (str2 <> Messages.isr()) Then Continue For
                    ' A zero in field 0 means no axis number, so this column gets no header.
                    If SharedState.KenkokuSetugo1(k, 0) = 0 Then Continue For
                    ' The header text is chosen in this order. The free-name menu shows field 20,
                    ' left blank when it equals П(). The default menu shows ist() followed by the
                    ' axis number. Otherwise XAxisLabel picks the default form (0), the bare
                    ' number (3) or a converted name.
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        ' A field 20 equal to П() shows an empty header instead of that text. Any
                        ' other field 20 value is shown as it stands.
                        If SharedState.KenkokuSetugo1(k, 20) = (Messages.П()) Then
                            str1 = ""
                        Else
                            str1 = SharedState.KenkokuSetugo1(k, 20)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        ' Field 0 is joined to the ist() prefix with &, which turns the number
                        ' into text. XAxisLabel is not consulted while the default menu item is
                        ' checked.
                        str1 = Messages.ist() & SharedState.KenkokuSetugo1(k, 0)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            ' XAxisLabel 0 gives the same text as the default menu item.
                            str1 = Messages.ist() & SharedState.KenkokuSetugo1(k, 0)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            ' XAxisLabel 3 shows the axis number alone. Every other value goes
                            ' through JikumeiHenko.
                            str1 = SharedState.KenkokuSetugo1(k, 0)
                        Else
                            ' JikumeiHenko reads AxisDirection and AxisNameNumber, so both must be
                            ' set before the call. Its result arrives in JikuNameHen. These shared
                            ' values stay changed after drawing.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(k, 0)
                            SharedState.JikumeiHenko()
                            str1 = SharedState.JikuNameHen
                        End If
                    End If
                    ' highy records which array supplied the header, so the 0.8 check below reads
                    ' field 8 of that same array.
                    highy = 1
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    ' The Y branch applies the same two filters as the X branch: field 15 of
                    ' KenkokuSetugo1 must equal isr(), and a zero axis number skips the column.
                    If (str2 <> Messages.isr()) Then Continue For
                    If SharedState.KenkokuSetugo1(k, 0) = 0 Then Continue For
                    ' Same precedence as for X, but with the isu() prefix, YAxisLabel and
                    ' AxisDirection 2.
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.KenkokuSetugo1(k, 20) = (Messages.П()) Then
                            str1 = ""
                        Else
                            str1 = SharedState.KenkokuSetugo1(k, 20)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        str1 = Messages.isu() & SharedState.KenkokuSetugo1(k, 0)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            str1 = Messages.isu() & SharedState.KenkokuSetugo1(k, 0)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            str1 = SharedState.KenkokuSetugo1(k, 0)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(k, 0)
                            SharedState.JikumeiHenko()
                            str1 = SharedState.JikuNameHen
                        End If
                    End If
                    ' highy 1 sends the 0.8 check after the draw to field 8 of KenkokuSetugo1.
                    highy = 1
                ElseIf (SharedState.AxisDisplay = 1) Or _
                                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3)) Then
                    ' This branch is reached only on the X side of the two-table case, because the
                    ' single-table X case already matched the first branch. Here strM0, taken from
                    ' KenkokuSetugo2, is the filter.
                    If strM0 <> Messages.isr() Then Continue For
                    ' KenkokuSetugo2's own field 0 decides whether a header is drawn here,
                    ' independent of the same field in KenkokuSetugo1.
                    If SharedState.KenkokuSetugo2(k, 0) = 0 Then Continue For
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.KenkokuSetugo2(k, 20) = (Messages.П()) Then
                            str1 = ""
                        Else
                            str1 = SharedState.KenkokuSetugo2(k, 20)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        ' The ist() prefix and the XAxisLabel rules are the same as in the
                        ' single-table branch; only the array differs.
                        str1 = Messages.ist() & SharedState.KenkokuSetugo2(k, 0)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            str1 = Messages.ist() & SharedState.KenkokuSetugo2(k, 0)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            str1 = SharedState.KenkokuSetugo2(k, 0)
                        Else
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.KenkokuSetugo2(k, 0)
                            SharedState.JikumeiHenko()
                            str1 = SharedState.JikuNameHen
                        End If
                    End If
                    ' highy 2 sends the 0.8 check after the draw to field 8 of KenkokuSetugo2.
                    highy = 2
                ElseIf (SharedState.AxisDisplay = 2) Or _
                                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4)) Then
                    ' Y side of the two-table case: the isu() prefix, YAxisLabel and AxisDirection
                    ' 2, with the filter, number and name all read from KenkokuSetugo2.
                    If strM0 <> Messages.isr() Then Continue For
                    If SharedState.KenkokuSetugo2(k, 0) = 0 Then Continue For
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.KenkokuSetugo2(k, 20) = (Messages.П()) Then
                            str1 = ""
                        Else
                            str1 = SharedState.KenkokuSetugo2(k, 20)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        str1 = Messages.isu() & SharedState.KenkokuSetugo2(k, 0)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            str1 = Messages.isu() & SharedState.KenkokuSetugo2(k, 0)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            str1 = SharedState.KenkokuSetugo2(k, 0)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.KenkokuSetugo2(k, 0)
                            SharedState.JikumeiHenko()
                            str1 = SharedState.JikuNameHen
                        End If
                    End If
                    highy = 2
                End If
                ' A skipped column never reaches this measurement, so its slot stays empty.
                textSize = exo.MeasureString(str1, uFont, 1000, sf)

                ' This roughly centres the text in the column. For a 20-pixel text at k = 1, x is
                ' 145 - Int(60) / 2 = 115, so the text spans 115 to 135 inside the column from 100
                ' to 145.
                strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                ' Headers share the row's vertical centring, so their text lines up with the ivp()
                ' label at the left.
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                ' Which array the 0.8 check reads depends on the branch that produced the header,
                ' not on the layout tests.
                If highy = 1 Then
                    ' A field 8 value of exactly 0.8 puts the ivq() mark 20 pixels above the
                    ' header, in the title band over the top rule.
                    If SharedState.KenkokuSetugo1(k, 8) = 0.8 Then
                        str1 = Messages.ivq()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                        ' With a 14-pixel mark, y is 31 - 20 - 7 = 4, the same top as the title at
                        ' the left.
                        strPosY = k0x2 - 20 - Int(textSize.Height / 2)
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                    End If
                ElseIf highy = 2 Then
                    If SharedState.KenkokuSetugo2(k, 8) = 0.8 Then
                        str1 = Messages.ivq()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                        strPosY = k0x2 - 20 - Int(textSize.Height / 2)
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                    End If
                End If
            Next
        End If
        ' The cursor moves to 41 for the rule that closes the header row. The first data row is
        ' then centred at 51.
        k0x2 = k0x2 + 10

        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        k0x2 = k0x2 + 10
        ' The ivr() label belongs to the single-table layout, and the first of two tables gets
        ' iwg() here. The same split repeats for the ivt/iwh, ivu/iwi and ivv/iwj rows, while ivs,
        ' iwa and iwb keep one label in both layouts.
        If ((((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or ((SharedState.AxisDisplay = 3) And _
                (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) And _
            (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Then
            str1 = Messages.ivr()
        ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or ((SharedState.AxisDisplay = 3) _
            And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
            str1 = Messages.ivr()
        Else
            str1 = Messages.iwg()
        End If
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        ' Each data row below repeats the choice made for the header row: single X, single Y, or
        ' the two-table Else. A skipped column leaves its cell blank.
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' Field 6 is formatted with the ieo() pattern. This is the pattern for every
                    ' numeric cell except the iwa row.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 6), Messages.ieo())
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo1(k, 6), Messages.ieo())
                Else
                    ' In the two-table case this Else serves both axes, so X and Y columns read
                    ' the same KenkokuSetugo2 fields.
                    If (strM0 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo2(k, 6), Messages.ieo())
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                ' Numbers are right-aligned against the column's right border. For k = 2 and a
                ' 24-pixel text, x = 190 - 24 = 166.
                strPosX = 100 + k * 45 - textSize.Width
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Next
        End If
        ' The cursor reaches 61 for the rule under the ivr/iwg row.
        k0x2 = k0x2 + 10

        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivs row is centred at 71 and carries the same label in both table kinds.
        k0x2 = k0x2 + 10
        str1 = Messages.ivs()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' Field 7 is right-aligned against the column border in the same way as field
                    ' 6.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 7), Messages.ieo())
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo1(k, 7), Messages.ieo())
                Else
                    If strM0 <> Messages.isr() Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo2(k, 7), Messages.ieo())
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 100 + k * 45 - textSize.Width
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Next
        End If
        ' The cursor reaches 81 for the rule under the ivs row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivt/iwh row is centred at 91.
        k0x2 = k0x2 + 10
        ' The title switches with the same single-table tests as the neighbouring rows.
        If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
            str1 = Messages.ivt()
        ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
            str1 = Messages.ivt()
        Else
            str1 = Messages.iwh()
        End If
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' Field 8 is also the value the header row compares with 0.8. A column
                    ' carrying the ivq() mark therefore shows that 0.8, formatted, in this row,
                    ' read from the same array as the mark.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 8), Messages.ieo())
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo1(k, 8), Messages.ieo())
                Else
                    If (strM0 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo2(k, 8), Messages.ieo())
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 100 + k * 45 - textSize.Width
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Next
        End If

        ' The cursor reaches 101 for the rule under the field 8 row, and the ivu/iwi row is then
        ' centred at 111.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        k0x2 = k0x2 + 10
        If ((((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or ((SharedState.AxisDisplay = 3) And _
                (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) And _
            (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Then
            str1 = Messages.ivu()
        ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) And _
                (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
            str1 = Messages.ivu()
        Else
            str1 = Messages.iwi()
        End If
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' Field 9 follows the same filter and right alignment as the rows before it.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 9), Messages.ieo())
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo1(k, 9), Messages.ieo())
                Else
                    If (strM0 <> Messages.isr()) Then Continue For
                    str1 = Format(SharedState.KenkokuSetugo2(k, 9), Messages.ieo())
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 100 + (k * 45) - textSize.Width
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

            Next
        End If

        ' The cursor reaches 121 for the rule, and the ivv/iwj row is then centred at 131.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        k0x2 = k0x2 + 10
        If ((((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or ((SharedState.AxisDisplay = 3) And _
                (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) And _
            (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Then
            str1 = Messages.ivv()
        ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) And _
                (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
            str1 = Messages.ivv()
        Else
            str1 = Messages.iwj()
        End If
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                ' Field 10 is the only first-table value that can carry a text prefix, chosen by
                ' field 32.
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' Field 32 selects a prefix for field 10: 1 adds imu(), 2 adds ivw(), and
                    ' anything else shows the bare number.
                    If SharedState.KenkokuSetugo1(k, 32) = 1 Then
                        str1 = Messages.imu() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    ElseIf SharedState.KenkokuSetugo1(k, 32) = 2 Then
                        str1 = Messages.ivw() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    Else
                        str1 = Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    End If
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    If SharedState.KenkokuSetugo1(k, 32) = 1 Then
                        str1 = Messages.imu() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    ElseIf SharedState.KenkokuSetugo1(k, 32) = 2 Then
                        str1 = Messages.ivw() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    Else
                        str1 = Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    End If
                Else
                    If (strM0 <> Messages.isr()) Then Continue For
                    If SharedState.KenkokuSetugo2(k, 32) = 1 Then
                        str1 = Messages.imu() & Format(SharedState.KenkokuSetugo2(k, 10), Messages.ieo())
                    ElseIf SharedState.KenkokuSetugo2(k, 32) = 2 Then
                        str1 = Messages.ivw() & Format(SharedState.KenkokuSetugo2(k, 10), Messages.ieo())
                    Else
                        str1 = Format(SharedState.KenkokuSetugo2(k, 10), Messages.ieo())
                    End If
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                ' The prefix is already part of str1 when it is measured, so the prefix and the
                ' number together end at the column's right border.
                strPosX = 100 + k * 45 - textSize.Width
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

            Next
        End If
        ' TasetuTiku = 2 adds the ivy and ivz rows. The heights chosen for the board and for the
        ' shading already allow for them.
        If SharedState.TasetuTiku = 2 Then
            ' These rules and rows exist only when TasetuTiku is 2: a rule at 141, the ivy row at
            ' 151, a rule at 161 and the ivz row at 171.
            k0x2 = k0x2 + 10
            exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

            k0x2 = k0x2 + 10
            str1 = Messages.ivy()
            textSize = exo.MeasureString(str1, uFont, 1000, sf)
            strPosX = 17
            strPosY = k0x2 - Int(textSize.Height / 2)
            exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            If SharedState.KenkokuSetugoCount <> 0 Then
                For k As Integer = 1 To SharedState.KenkokuSetugoCount
                    ' These two rows have no strM0. str2 is loaded inside each branch from
                    ' whichever array that branch reads.
                    If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                            ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                        ' In these two rows the filter string is built inside each branch, so only
                        ' the array that branch reads is checked.
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        ' The isd() prefix is joined to field 21 before measuring, so the whole
                        ' string is right-aligned.
                        str1 = Messages.isd() & Format(SharedState.KenkokuSetugo1(k, 21), Messages.ieo())
                    ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                            ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                            And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        str1 = Messages.isd() & Format(SharedState.KenkokuSetugo1(k, 21), Messages.ieo())
                    Else
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo2(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        ' In the two-table case, the filter and field 21 both come from
                        ' KenkokuSetugo2.
                        str1 = Messages.isd() & Format(SharedState.KenkokuSetugo2(k, 21), Messages.ieo())
                    End If
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                Next
            End If

            ' The rule at 161 closes the ivy row, and the ivz row is then centred at 171.
            k0x2 = k0x2 + 10
            exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

            k0x2 = k0x2 + 10
            str1 = Messages.ivz()
            textSize = exo.MeasureString(str1, uFont, 1000, sf)
            strPosX = 17
            strPosY = k0x2 - Int(textSize.Height / 2)
            exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            If SharedState.KenkokuSetugoCount <> 0 Then
                For k As Integer = 1 To SharedState.KenkokuSetugoCount
                    If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                            ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                            And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        ' Field 22 has no prefix. It is formatted and right-aligned like the plain
                        ' numeric rows.
                        str1 = Format(SharedState.KenkokuSetugo1(k, 22), Messages.ieo())
                    ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                            ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                            And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        str1 = Format(SharedState.KenkokuSetugo1(k, 22), Messages.ieo())
                    Else
                        str2 = ""
                        If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo2(k, 15)
                        If (str2 <> Messages.isr()) Then Continue For
                        str1 = Format(SharedState.KenkokuSetugo2(k, 22), Messages.ieo())
                    End If
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                Next
            End If
        End If

        ' This rule closes the ivv row at 141, or the ivz row at 181 when TasetuTiku is 2.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The iwa row is centred at 151, or at 191 when TasetuTiku is 2.
        k0x2 = k0x2 + 10
        str1 = Messages.iwa()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' And binds tighter than Or, so this reads: the check box is off, or it is on
                    ' and field 28 or 29 equals 1. Any other joint state leaves this cell blank.
                    If (Check接合.Checked = False) Or (Check接合.Checked = True) _
                        And ((SharedState.KenkokuSetugo1(k, 28) = 1) Or (SharedState.KenkokuSetugo1(k, 29) = 1)) Then
                        ' The width is measured with the imu() suffix attached, but only the bare
                        ' number is drawn. The number therefore ends short of the column's right
                        ' border by the width of that suffix.
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb()) & Messages.imu()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        ' Field 12 is formatted with idb() rather than ieo(). It is the only cell
                        ' value in either table formatted that way.
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb())
                    Else
                        ' For a blank cell the position is not recomputed and keeps the values
                        ' from an earlier column. That is harmless because drawing an empty string
                        ' paints nothing.
                        str1 = ""
                    End If
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    If (Check接合.Checked = False) Or (Check接合.Checked = True) _
                        And ((SharedState.KenkokuSetugo1(k, 28) = 1) Or (SharedState.KenkokuSetugo1(k, 29) = 1)) Then
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb()) & Messages.imu()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb())
                    Else
                        str1 = ""
                    End If
                Else
                    ' In the two-table case, fields 12, 28 and 29 all come from KenkokuSetugo2,
                    ' filtered by strM0.
                    If (strM0 <> Messages.isr()) Then Continue For
                    If (Check接合.Checked = False) Or (Check接合.Checked = True) _
                        And ((SharedState.KenkokuSetugo2(k, 28) = 1) Or (SharedState.KenkokuSetugo2(k, 29) = 1)) Then
                        str1 = Format(SharedState.KenkokuSetugo2(k, 12), Messages.idb()) & Messages.imu()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        str1 = Format(SharedState.KenkokuSetugo2(k, 12), Messages.idb())
                    Else
                        str1 = ""
                    End If
                End If
                ' This draw sits outside the If, so it also runs for blank cells.
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Next
        End If
        ' The rule under the iwa row is at 161, or 201 when TasetuTiku is 2.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The iwb row is centred at 171, or 211. Its cells are centred in the column like the
        ' headers, not right-aligned.
        k0x2 = k0x2 + 10
        str1 = Messages.iwb()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                strM0 = ""
                If Val(SharedState.KenkokuSetugo2(k, 15)) = 0 Then strM0 = SharedState.KenkokuSetugo2(k, 15)
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                        And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    ' With the check box on, fields 28 and 29 are tested together in this order.
                    ' Both 0 gives isc(). Either equal to 1 shows the name in field 13. Then 2
                    ' gives irz(), 3 gives isa(), and anything else gives isb(). A column with 28
                    ' = 1 and 29 = 3 shows field 13, because the test for 1 comes first.
                    If (Check接合.Checked = True) Then
                        If SharedState.KenkokuSetugo1(k, 28) = 0 And SharedState.KenkokuSetugo1(k, 29) = 0 Then
                            ' Both joint fields equal to 0 give isc(), ahead of every other test.
                            str1 = Messages.isc()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 1 Or SharedState.KenkokuSetugo1(k, 29) = 1 Then
                            str1 = SharedState.KenkokuSetugo1(k, 13)
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 2 Or SharedState.KenkokuSetugo1(k, 29) = 2 Then
                            str1 = Messages.irz()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 3 Or SharedState.KenkokuSetugo1(k, 29) = 3 Then
                            str1 = Messages.isa()
                        Else
                            str1 = Messages.isb()
                        End If

                    Else
                        ' With the check box off, field 13 is shown whatever fields 28 and 29
                        ' hold.
                        str1 = SharedState.KenkokuSetugo1(k, 13)
                    End If
                ElseIf (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                        ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                        And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
                    If (str2 <> Messages.isr()) Then Continue For
                    If (Check接合.Checked = True) Then
                        If SharedState.KenkokuSetugo1(k, 28) = 0 And SharedState.KenkokuSetugo1(k, 29) = 0 Then
                            str1 = Messages.isc()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 1 Or SharedState.KenkokuSetugo1(k, 29) = 1 Then
                            str1 = SharedState.KenkokuSetugo1(k, 13)
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 2 Or SharedState.KenkokuSetugo1(k, 29) = 2 Then
                            str1 = Messages.irz()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 3 Or SharedState.KenkokuSetugo1(k, 29) = 3 Then
                            str1 = Messages.isa()
                        Else
                            str1 = Messages.isb()
                        End If
                    Else
                        str1 = SharedState.KenkokuSetugo1(k, 13)
                    End If
                Else
                    ' In the two-table case, fields 13, 28 and 29 come from KenkokuSetugo2.
                    If (strM0 <> Messages.isr()) Then Continue For
                    If (Check接合.Checked = True) Then
                        If SharedState.KenkokuSetugo2(k, 28) = 0 And SharedState.KenkokuSetugo2(k, 29) = 0 Then
                            str1 = Messages.isc()
                        ElseIf SharedState.KenkokuSetugo2(k, 28) = 1 Or SharedState.KenkokuSetugo2(k, 29) = 1 Then
                            str1 = SharedState.KenkokuSetugo2(k, 13)
                        ElseIf SharedState.KenkokuSetugo2(k, 28) = 2 Or SharedState.KenkokuSetugo2(k, 29) = 2 Then
                            str1 = Messages.irz()
                        ElseIf SharedState.KenkokuSetugo2(k, 28) = 3 Or SharedState.KenkokuSetugo2(k, 29) = 3 Then
                            str1 = Messages.isa()
                        Else
                            str1 = Messages.isb()
                        End If
                    Else
                        str1 = SharedState.KenkokuSetugo2(k, 13)
                    End If
                End If
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                ' A name 30 pixels wide at k = 1 gives 145 - Int(70) / 2 = 110, so it spans 110 to
                ' 140 inside the column from 100 to 145.
                strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                strPosY = k0x2 - Int(textSize.Height / 2)
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Next
        End If

        ' The bottom rule lies at 181, or 221 when TasetuTiku is 2, and the vertical rules end
        ' there.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)
        ' Vertical rules are drawn last, from the top rule stored in highx down to the bottom
        ' rule, with one rule at each column boundary.
        exo.DrawLine(Pens.Black, 10, highx, 10, k0x2)
        ' The rule at x 100 separates the label column from the first connection column.
        exo.DrawLine(Pens.Black, 100, highx, 100, k0x2)
        ' With no connections this loop draws nothing, and only the rules at x 10 and x 100 frame
        ' the labels.
        For k As Integer = 1 To SharedState.KenkokuSetugoCount
            exo.DrawLine(Pens.Black, 100 + k * 45, highx, 100 + k * 45, k0x2)
        Next
        ' The factor note depends on the table kind. After the first of two tables it uses
        ' KenkokuTakaChk2 and 構造Ｎ値(2); after an ivo() table it uses KenkokuTakaChk1 and index 1. A
        ' factor of exactly 1.0 gets no note.
        If str3 = Messages.iwf() Then
            ' A false KenkokuTakaChk2 suppresses the note whatever the factor is.
            If SharedState.KenkokuTakaChk2 Then
                If SharedState.構造Ｎ値(2) <> 1.0 Then
                    ' The note is okf(), then the factor formatted with ieo(), then iwn(). It is
                    ' drawn 5 pixels below the bottom rule, at 186 for a first table without the
                    ' extra rows.
                    str1 = Messages.okf() & Format(SharedState.構造Ｎ値(2), Messages.ieo()) & Messages.iwn()
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 17
                    strPosY = k0x2 + 5
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            End If
        ElseIf str3 = Messages.ivo() Then
            If SharedState.KenkokuTakaChk1 Then
                If SharedState.構造Ｎ値(1) <> 1.0 Then
                    ' The ivo() table's note uses okg() and iwk() around the factor at index 1, at
                    ' the same 5-pixel offset.
                    str1 = Messages.okg() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwk()
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 17
                    strPosY = k0x2 + 5
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            End If
        End If
        ' Single-table layouts, including AxisDisplay 3 on an axis whose widths match, get the
        ' isq() note when the check box is on. It is drawn 10 pixels below the bottom rule, or 20
        ' below it when the factor note above was drawn.
        If (((SharedState.AxisDisplay = 1) And (SharedState.XWidth2(0) = SharedState.XWidth2(1))) And (SharedState.HariXWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 2) And (SharedState.YWidth2(0) = SharedState.YWidth2(1))) And (SharedState.HariYWidth2 = 0) Or _
                (SharedState.AxisDisplay = 3) And (((SharedState.NanameSinData(SharedState.NTori, 0) = 3) And _
                (SharedState.XWidth2(0) = SharedState.XWidth2(1))) Or ((SharedState.NanameSinData(SharedState.NTori, 0) = 4) And _
                 (SharedState.YWidth2(0) = SharedState.YWidth2(1)))) Then
            ' With the check box off, a single table gets no isq() note.
            If Check接合.Checked Then
                str1 = Messages.isq()
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 17
                ' Only ivo() titles reach this block, so the offset reads the same KenkokuTakaChk1
                ' and index 1 that the factor note used.
                If (Not SharedState.KenkokuTakaChk1) Or SharedState.構造Ｎ値(1) = 1.0 Then
                    strPosY = k0x2 + 10
                Else
                    strPosY = k0x2 + 20
                End If
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            End If
        End If
        ' Single-table layouts end here. Everything below draws a second table, filtered and read
        ' only from KenkokuSetugo1, for the two-table case.
        If (((SharedState.AxisDisplay = 1) And (SharedState.HariXWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3))) _
                And (SharedState.XWidth2(0) = SharedState.XWidth2(1)) Then
            ' The single-table exits dispose exo, the brush, the font and the format. The bitmap
            ' is left in place, because the board is now showing it.
            exo.Dispose()
            teki2bs.Dispose()
            uFont.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        If (((SharedState.AxisDisplay = 2) And (SharedState.HariYWidth2 = 0)) Or _
                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4))) _
                And (SharedState.YWidth2(0) = SharedState.YWidth2(1)) Then
            exo.Dispose()
            teki2bs.Dispose()
            uFont.Dispose()
            sf.Dispose()
            Exit Sub
        End If
        ' pHighy is set when any column is flagged in field 19 of KenkokuSetugo1. It decides which
        ' note closes the drawing.
        pHighy = 0
        If SharedState.KenkokuSetugoCount > 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                If SharedState.KenkokuSetugo1(k, 19) = 1 Then
                    pHighy = 1
                    ' For k = 2 the fill spans x 145 to 190.
                    gkr.X = 100 + (k - 1) * 45
                    ' k0x2 is still the bottom rule of the first table here. The 30-pixel gap plus
                    ' the 17-pixel title band added below put the second table's top rule 47
                    ' pixels lower, so the shading starts exactly on that rule.
                    gkr.Y = k0x2 + 47
                    gkr.Width = 45
                    If SharedState.TasetuTiku = 2 Then
                        ' The second table has ten rows, because it adds ivx and iuk. That is 200
                        ' pixels, or 240 with the two TasetuTiku rows.
                        gkr.Height = 240
                    Else
                        gkr.Height = 200
                    End If
                    ' The fill is painted before the second table's title, rules and text, so all
                    ' of them lie on top of it.
                    exo.FillRectangle(teki2bs, gkr)
                End If
            Next
        End If
        ' The 30-pixel gap puts the second title at 181 + 30 = 211, or 251 when TasetuTiku is 2.
        k0x2 = k0x2 + 30
        ' The second table always uses the ivo() title and keeps the same 20-pixel row rhythm as
        ' the first.
        str1 = Messages.ivo()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        ' As in the first table, the title's top edge sits on the cursor rather than being centred
        ' on it.
        strPosY = k0x2
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        k0x2 = k0x2 + 17
        ' highx now holds 228, or 268 with the extra rows. The vertical rules drawn at the end of
        ' this table therefore start at its own top rule, not the first table's.
        highx = k0x2
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The header row of the second table is centred at 238.
        k0x2 = k0x2 + 10
        str1 = Messages.ivp()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                ' A column is kept only when field 15 of KenkokuSetugo1 equals isr(). This is the
                ' same filter as the single-table branches, written as a positive test around the
                ' cell.
                If (str2 = Messages.isr()) Then
                    ' An axis number of zero leaves this header blank, but the column's other rows
                    ' are still drawn.
                    If SharedState.KenkokuSetugo1(k, 0) = 0 Then
                    Else
                        ' Same header precedence as in the first table, with X using ist() and
                        ' direction 1, and Y using isu() and direction 2.
                        If (SharedState.AxisDisplay = 1) Or _
                                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 3)) Then
                            If 任意軸名ToolStripMenuItem.Checked = True Then
                                If SharedState.KenkokuSetugo1(k, 20) = (Messages.П()) Then
                                    str1 = ""
                                Else
                                    str1 = SharedState.KenkokuSetugo1(k, 20)
                                End If
                            ElseIf デフォルトToolStripMenuItem.Checked = True Then
                                str1 = Messages.ist() & SharedState.KenkokuSetugo1(k, 0)
                            Else
                                If SharedState.XAxisLabel = 0 Then
                                    str1 = Messages.ist() & SharedState.KenkokuSetugo1(k, 0)
                                ElseIf SharedState.XAxisLabel = 3 Then
                                    str1 = SharedState.KenkokuSetugo1(k, 0)
                                Else
                                    SharedState.AxisDirection = 1
                                    SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(k, 0)
                                    SharedState.JikumeiHenko()
                                    str1 = SharedState.JikuNameHen
                                End If
                            End If

                        ElseIf (SharedState.AxisDisplay = 2) Or _
                                ((SharedState.AxisDisplay = 3) And (SharedState.NanameSinData(SharedState.NTori, 0) = 4)) Then
                            ' The side is chosen only from AxisDisplay and NanameSinData. Axis
                            ' widths and Hari widths play no part in this table.
                            If 任意軸名ToolStripMenuItem.Checked = True Then
                                If SharedState.KenkokuSetugo1(k, 20) = (Messages.П()) Then
                                    str1 = ""
                                Else
                                    str1 = SharedState.KenkokuSetugo1(k, 20)
                                End If
                            ElseIf デフォルトToolStripMenuItem.Checked = True Then
                                str1 = Messages.isu() & SharedState.KenkokuSetugo1(k, 0)
                            Else
                                If SharedState.YAxisLabel = 0 Then
                                    str1 = Messages.isu() & SharedState.KenkokuSetugo1(k, 0)
                                ElseIf SharedState.YAxisLabel = 3 Then
                                    str1 = SharedState.KenkokuSetugo1(k, 0)
                                Else
                                    SharedState.AxisDirection = 2
                                    SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(k, 0)
                                    SharedState.JikumeiHenko()
                                    str1 = SharedState.JikuNameHen
                                End If
                            End If
                        End If
                        ' The header is measured and centred only for columns with a nonzero axis
                        ' number.
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                        ' The 0.8 mark always reads KenkokuSetugo1 here, because this table draws
                        ' nothing else.
                        If SharedState.KenkokuSetugo1(k, 8) = 0.8 Then
                            str1 = Messages.ivq()
                            textSize = exo.MeasureString(str1, uFont, 1000, sf)
                            strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                            strPosY = k0x2 - 20 - Int(textSize.Height / 2)
                            exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                        End If

                    End If

                End If
            Next
        End If
        ' The rule under the header row lies at 248.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivr row is centred at 258. This table always uses the ivr(), ivt(), ivu() and ivv()
        ' labels, never the iw forms of the first of two tables.
        k0x2 = k0x2 + 10
        str1 = Messages.ivr()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' Field 6, formatted with ieo() and right-aligned, is the same cell as in a
                    ' single table.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 6), Messages.ieo())
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                End If
            Next
        End If
        ' The rule at 268 closes the ivr row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivs row is centred at 278 and shows field 7.
        k0x2 = k0x2 + 10
        str1 = Messages.ivs()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    str1 = Format(SharedState.KenkokuSetugo1(k, 7), Messages.ieo())
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            Next
        End If
        ' The rule at 288 closes the ivs row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivt row is centred at 298 and shows field 8, the value behind the 0.8 mark in this
        ' table's header.
        k0x2 = k0x2 + 10
        str1 = Messages.ivt()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    str1 = Format(SharedState.KenkokuSetugo1(k, 8), Messages.ieo())
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                End If
            Next
        End If

        ' The rule at 308 closes the ivt row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)


        ' The ivu row is centred at 318 and shows field 9.
        k0x2 = k0x2 + 10
        str1 = Messages.ivu()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    str1 = Format(SharedState.KenkokuSetugo1(k, 9), Messages.ieo())
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + (k * 45) - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            Next
        End If
        ' The rule at 328 closes the ivu row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivv row is centred at 338 and shows field 10.
        k0x2 = k0x2 + 10
        str1 = Messages.ivv()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' The field 32 prefix rule is the same as in the first table: 1 gives imu(), 2
                    ' gives ivw(), and any other value gives no prefix.
                    If SharedState.KenkokuSetugo1(k, 32) = 1 Then
                        str1 = Messages.imu() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    ElseIf SharedState.KenkokuSetugo1(k, 32) = 2 Then
                        str1 = Messages.ivw() & Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    Else
                        str1 = Format(SharedState.KenkokuSetugo1(k, 10), Messages.ieo())
                    End If
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            Next
        End If
        ' The rule at 348 closes the ivv row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The ivx row is centred at 358.
        k0x2 = k0x2 + 10
        ' The ivx row (field 11) appears only in the second table.
        str1 = Messages.ivx()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' Field 11 is formatted with ieo() and right-aligned like the other numeric
                    ' rows.
                    str1 = Format(SharedState.KenkokuSetugo1(k, 11), Messages.ieo())
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - textSize.Width
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                End If
            Next
        End If
        ' The extra rows are placed as follows: a rule at 368, ivy at 378, a rule at 388 and ivz
        ' at 398. Each later row then sits 40 pixels lower.
        If SharedState.TasetuTiku = 2 Then

            k0x2 = k0x2 + 10
            exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

            k0x2 = k0x2 + 10
            str1 = Messages.ivy()
            textSize = exo.MeasureString(str1, uFont, 1000, sf)
            strPosX = 17
            strPosY = k0x2 - Int(textSize.Height / 2)
            exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            If SharedState.KenkokuSetugoCount <> 0 Then
                For k As Integer = 1 To SharedState.KenkokuSetugoCount
                    str2 = ""
                    If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                    If (str2 = Messages.isr()) Then
                        ' The isd() prefix on field 21 is measured together with the number, as in
                        ' the first table.
                        str1 = Messages.isd() & Format(SharedState.KenkokuSetugo1(k, 21), Messages.ieo())
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                    End If
                Next
            End If

            k0x2 = k0x2 + 10
            exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

            k0x2 = k0x2 + 10
            str1 = Messages.ivz()
            textSize = exo.MeasureString(str1, uFont, 1000, sf)
            strPosX = 17
            strPosY = k0x2 - Int(textSize.Height / 2)
            exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            If SharedState.KenkokuSetugoCount <> 0 Then
                For k As Integer = 1 To SharedState.KenkokuSetugoCount
                    str2 = ""
                    If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                    If (str2 = Messages.isr()) Then
                        ' Field 22 has no prefix, as in the first table.
                        str1 = Format(SharedState.KenkokuSetugo1(k, 22), Messages.ieo())
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                    End If
                Next
            End If

        End If
        ' The rule under the ivx row lies at 368, or under the ivz row at 408.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        k0x2 = k0x2 + 10
        ' The iwa row is centred at 378, or 418 with the extra rows.
        str1 = Messages.iwa()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' Same reading as above: the check box is off, or it is on and field 28 or 29
                    ' equals 1. Otherwise the cell stays empty.
                    If (Check接合.Checked = False) Or (Check接合.Checked = True) _
                        And ((SharedState.KenkokuSetugo1(k, 28) = 1) Or (SharedState.KenkokuSetugo1(k, 29) = 1)) Then
                        ' The position is measured with the imu() suffix but the bare number is
                        ' drawn, as in the first table.
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb()) & Messages.imu()
                        textSize = exo.MeasureString(str1, uFont, 1000, sf)
                        strPosX = 100 + k * 45 - textSize.Width
                        strPosY = k0x2 - Int(textSize.Height / 2)
                        str1 = Format(SharedState.KenkokuSetugo1(k, 12), Messages.idb())
                        ' The draw sits inside the joint test, so a cell that fails it draws
                        ' nothing at all.
                        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                    End If
                End If
            Next
        End If
        ' The rule at 388, or 428, closes the iwa row.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        k0x2 = k0x2 + 10
        ' The iwb row is centred at 398, or 438.
        str1 = Messages.iwb()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' The joint-type precedence matches the first table: 0 and 0, then 1, then 2,
                    ' then 3, then anything else.
                    If (Check接合.Checked = True) Then
                        If SharedState.KenkokuSetugo1(k, 28) = 0 And SharedState.KenkokuSetugo1(k, 29) = 0 Then
                            str1 = Messages.isc()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 1 Or SharedState.KenkokuSetugo1(k, 29) = 1 Then
                            str1 = SharedState.KenkokuSetugo1(k, 13)
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 2 Or SharedState.KenkokuSetugo1(k, 29) = 2 Then
                            str1 = Messages.irz()
                        ElseIf SharedState.KenkokuSetugo1(k, 28) = 3 Or SharedState.KenkokuSetugo1(k, 29) = 3 Then
                            str1 = Messages.isa()
                        Else
                            str1 = Messages.isb()
                        End If
                    Else
                        ' With the check box off, field 13 is shown whatever fields 28 and 29
                        ' hold.
                        str1 = SharedState.KenkokuSetugo1(k, 13)
                    End If
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    ' The name is centred in the column with the same formula as the headers.
                    strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                End If
            Next
        End If
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)

        ' The iuk row is centred at 418, or 458 with the extra rows.
        k0x2 = k0x2 + 10
        ' The iuk row (field 14) appears only in the second table and is centred like the headers.
        str1 = Messages.iuk()
        textSize = exo.MeasureString(str1, uFont, 1000, sf)
        strPosX = 17
        strPosY = k0x2 - Int(textSize.Height / 2)
        exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For k As Integer = 1 To SharedState.KenkokuSetugoCount
                str2 = ""
                If Val(SharedState.KenkokuSetugo1(k, 15)) = 0 Then str2 = SharedState.KenkokuSetugo1(k, 15)
                If (str2 = Messages.isr()) Then
                    ' Field 14 is assigned as it stands, without Format, and centred rather than
                    ' right-aligned.
                    str1 = SharedState.KenkokuSetugo1(k, 14)
                    textSize = exo.MeasureString(str1, uFont, 1000, sf)
                    strPosX = 100 + k * 45 - Int(textSize.Width + 40) / 2
                    strPosY = k0x2 - Int(textSize.Height / 2)
                    exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)

                End If
            Next
        End If

        ' The bottom rule lies at 428, or 468 with the extra rows. This is exactly where the 200-
        ' or 240-pixel shading that began at the top rule ends.
        k0x2 = k0x2 + 10
        exo.DrawLine(Pens.Black, 10, k0x2, 100 + (SharedState.KenkokuSetugoCount * 45), k0x2)
        ' The vertical rules run from this table's top rule in highx down to its bottom rule, at x
        ' 10, at x 100 and at each column boundary.
        exo.DrawLine(Pens.Black, 10, highx, 10, k0x2)
        exo.DrawLine(Pens.Black, 100, highx, 100, k0x2)
        For k As Integer = 1 To SharedState.KenkokuSetugoCount
            exo.DrawLine(Pens.Black, 100 + k * 45, highx, 100 + k * 45, k0x2)
        Next
        ' The factor note under the second table always reads KenkokuTakaChk1 and index 1. It is
        ' drawn at 433 without the extra rows.
        If SharedState.KenkokuTakaChk1 Then
            If SharedState.構造Ｎ値(1) <> 1.0 Then
                str1 = Messages.okg() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwk()
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 17
                strPosY = k0x2 + 5
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
                ' This moves the cursor down so the joint note below does not sit on top of the
                ' factor note.
                k0x2 = k0x2 + 10
            End If
        End If
        ' With the check box on, the note is okh() when a column was shaded and isq() otherwise.
        ' With it off, oki() appears only when a column was shaded.
        If Check接合.Checked Then
            ' pHighy, set while shading the second table, chooses between okh() and isq().
            If pHighy = 1 Then
                str1 = Messages.okh()
                ' The notes in this block are measured with a layout width of 4000 rather than
                ' 1000.
                textSize = exo.MeasureString(str1, uFont, 4000, sf)
                strPosX = 17
                ' The note lies 10 pixels below the cursor: 438 without a factor note, or 448 when
                ' the factor note moved the cursor down.
                strPosY = k0x2 + 10
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            Else
                str1 = Messages.isq()
                textSize = exo.MeasureString(str1, uFont, 4000, sf)
                strPosX = 17
                strPosY = k0x2 + 10
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            End If
        Else
            ' With the check box off and no shaded column, the drawing ends without any note.
            If pHighy = 1 Then
                str1 = Messages.oki()
                textSize = exo.MeasureString(str1, uFont, 1000, sf)
                strPosX = 17
                strPosY = k0x2 + 10
                exo.DrawString(str1, uFont, Brushes.Black, strPosX, strPosY)
            End If
        End If
        ' The final exit disposes the same four objects as the single-table exits and leaves the
        ' bitmap with the board.
        exo.Dispose()
        teki2bs.Dispose()
        uFont.Dispose()
        sf.Dispose()

    End Sub

End Class
End Namespace
