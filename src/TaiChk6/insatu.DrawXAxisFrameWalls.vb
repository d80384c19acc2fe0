Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one wall elevation onto g in three passes: wall frames with columns, labels and
    ''' bracing, then posts spanning floors, then type 9 bars. Floor 1 lies at y 500 to 3000, floor
    ''' 2 at 3300 to 6000 and floor 3 at 6300 to 9000. The transform of g is changed at the end and
    ''' not put back.
    ''' </summary>
    Private Sub DrawXAxisFrameWalls(ByVal g As Graphics)
        ' Starts as a one-unit black pen. Each wall row that passes the type filter disposes and
        ' recreates it before drawing. The bracing step then changes its colour and width in
        ' place, so the pen in force at any moment is the one made for the current row.
        Dim linePen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0))) '輪郭線
        ' One variable carries the grey panel fill, the black label text and the post and bar
        ' fills. Each fill step disposes the previous brush and makes a new one. The label step
        ' only sets Color on the existing brush, so the text uses whatever brush the fill just
        ' created.
        Dim fillBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0))) '塗りつぶし色
        Dim hatch As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, _
                                                 Color.Black, _
                                                 Color.White)
        ' The font uses Pixel units, so the transform on g scales it like the geometry: 800
        ' against a floor band 2500 to 2700 high.
        Dim fontSize As Single = 800
        ' With GraphicsUnit.Pixel the size is taken in world units under the current transform.
        ' The 800 is therefore on the same scale as the 100-wide columns and the 2500-high floor 1
        ' band, and the text grows or shrinks with them.
        Dim textFont As New System.Drawing.Font(SharedState.InsatuFont, fontSize, _
                                          System.Drawing.FontStyle.Regular, _
                                          System.Drawing.GraphicsUnit.Pixel)
        Dim pt(2) As Point
        pt(0) = New Point(-3000, -3000)
        pt(1) = New Point(-1000, -3000)
        pt(2) = New Point(-2500, -500)
        ' Arrays are reference types, so p and pt name the same three-element array, and a change
        ' made through either name is seen through the other.
        Dim p() As Point = pt
        Dim r As Rectangle
        ' Indices 1 to 4 hold the start x, start y, end x and end y of the bracing line about to
        ' be drawn. They are refilled before every DrawLine call.
        Dim ea(4) As Single
        Dim tx As Single
        ' tx and ty are the top-left corner passed to each DrawString, worked out from the size
        ' just measured so that the text centres where required.
        Dim ty As Single

        ' The same default StringFormat goes to every MeasureString, so the type label and the
        ' bracing label are measured the same way.
        Dim sf As New System.Drawing.StringFormat()
        Dim sz As SizeF
        Dim blank As String = ""
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer
        Dim s As Integer
        Dim k As Integer
        ' cnt walks SinData rows, and i and s walk CadData rows. x, y and k are the floor 1, 2 and
        ' 3 flags that the post scan in the second pass sets.
        Dim cnt As Integer
        'IEの表示
        On Error Resume Next
        ' An axis is drawn only when AxisDisplay is 1, its SinData column 0 is 2 and its column 9
        ' equals YTori. A wall belongs to the axis when its y lies within SakuzuGosa of SinData
        ' column 2, bounds included.
        For cnt = 1 To SharedState.SinCount
            ' On Error Resume Next covers the whole body, so a failing statement, such as an index
            ' outside CadData or SinData, does not end the method, and execution goes on with the
            ' next statement. Each qualifying SinData row runs its own full scan of CadData, so a
            ' wall within SakuzuGosa of two qualifying rows is drawn once for each. Example:
            ' SinData column 2 = 4550 and SakuzuGosa = 10 accept wall y values from 4540 to 4560.
            If SharedState.AxisDisplay = 1 And SharedState.SinData(cnt, 0) = 2 And SharedState.SinData(cnt, 9) = SharedState.YTori Then
                ' In each CadData row, column 0 is the type, columns 1 and 2 the start x and y,
                ' columns 3 and 4 the end x and y, and column 8 the floor band. Only the y values
                ' are compared with the axis, and the x values give positions along it.
                For i = 1 To SharedState.LineCount
                    ' Rows of other types are ignored in this pass. Types 8 and 9 are handled by
                    ' the two passes that follow.
                    If SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6 Then
                        ' Column outlines are blue in colour mode and black otherwise, with a new
                        ' pen made for each wall row.
                        linePen.Dispose()
                        If Checkカラー印刷.Checked = True Then
                            linePen = New System.Drawing.Pen(Brushes.Blue, 30)
                        Else
                            linePen = New System.Drawing.Pen(Brushes.Black, 30)
                        End If
                        linePen.Width = 30
                        ' Only type 4 walls with both ends on the axis get both columns plus fill
                        ' and labels. The ElseIf branches below draw a single column for the end
                        ' that matched. Type 41 and 6 rows never reach the fill and labels.
                        If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                            SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa And _
                            SharedState.CadData(i, 4) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                            SharedState.CadData(i, 4) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                            ' The three branches differ only in band: floor 1 starts at y 500 with
                            ' height 2500, and floors 2 and 3 start at y 3300 or 6300 with height
                            ' 2700. Each branch draws both columns, records the end positions and
                            ' band in fields, then applies the length filter.
                            If SharedState.CadData(i, 8) = 1 Then
                                ' Floor 1 column: 100 wide, centred on the end x, from y 500 to
                                ' 3000. Floors 2 and 3 use 3300 to 6000 and 6300 to 9000, which
                                ' leaves a 300 gap between floors.
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                r.Y = 500
                                r.Width = 100
                                r.Height = 2500
                                ' X came from Int(x - 50), and Int rounds down, so a start x of
                                ' 1234.7 gives X 1184 and an outline from 1184 to 1284.
                                g.DrawRectangle(linePen, r)
                                ' The second column is the same rectangle moved to the end x from
                                ' column 3. A wall from x 1000 to 2820 gets outlines at 950 to
                                ' 1050 and 2770 to 2870.
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 500
                                r.Width = 100
                                r.Height = 2500
                                g.DrawRectangle(linePen, r)
                                '付絵の表示
                                _feedName = Val(SharedState.CadData(i, 1))
                                ' _feedName (set just above) and _paperName keep the two end x
                                ' values, _listItems and _printerName the band bottom and top, and
                                ' _previewIndex the row. The fill, label and bracing steps after
                                ' the length check read only these fields, so the floor branch
                                ' chosen here fixes where all of them are drawn.
                                _paperName = Val(SharedState.CadData(i, 3))
                                _listItems = 500
                                _printerName = 3000
                                _previewIndex = i
                                ' Truncated plan length from the two end points. Ends at (1000,
                                ' 2000) and (1600, 2800) give Sqrt(600^2 + 800^2) = 1000.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2)) '寸法
                                ' With Miman900Chk off, walls whose truncated length is under 899
                                ' are skipped; with it on, the limit is 599. A short wall is still
                                ' kept when DFRenkabe is True and column 33 is not 5. The skip
                                ' comes after both columns are drawn, so a short wall keeps its
                                ' columns but gets no fill or labels.
                                If SharedState.Miman900Chk = False Then
                                    ' Continue For continues the innermost For, the i loop over
                                    ' CadData, so the rest of this row is skipped and the next row
                                    ' starts. Example with Miman900Chk False and DFRenkabe False:
                                    ' length 700 is skipped, while length 899 is not under 899 and
                                    ' goes on.
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            ' The Then part is empty, so a short wall whose column
                                            ' 33 is not 5 falls through and carries on. Only a
                                            ' column 33 of 5 reaches the skip.
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                Else
                                    ' Same rule with the lower limit. Length 600 goes on, and
                                    ' length 598 is skipped unless DFRenkabe is True and column 33
                                    ' is not 5.
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                End If
                            ElseIf SharedState.CadData(i, 8) = 2 Then
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                ' Floor 2 band runs from 3300 up to 6000 (3300 + 2700), starting
                                ' 300 above the top of the floor 1 band.
                                r.Y = 3300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 3300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                                '付絵の表示
                                _feedName = Val(SharedState.CadData(i, 1))
                                ' With the band recorded as 3300 to 6000, the fill here starts at
                                ' 3350 with height 2600, and the bracing diagonals span 3300 to
                                ' 6000.
                                _paperName = Val(SharedState.CadData(i, 3))
                                _listItems = 3300
                                _printerName = 6000
                                _previewIndex = i
                                ' Same plan length as on floor 1. After the method,
                                ' SharedState.SumSyahen holds the value from the last type 4 wall
                                ' measured, on whichever axis.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2)) '寸法
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                End If
                            ElseIf SharedState.CadData(i, 8) = 3 Then
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                ' Floor 3 band runs from 6300 up to 9000, again 300 above the top
                                ' of floor 2.
                                r.Y = 6300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 6300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                                '付絵の表示
                                _feedName = Val(SharedState.CadData(i, 1))
                                _paperName = Val(SharedState.CadData(i, 3))
                                _listItems = 6300
                                _printerName = 9000
                                _previewIndex = i
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2)) '寸法
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(i, 33)) <> 5 Then
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Continue For
                                        End If
                                    End If
                                End If
                            End If
                            ' A wall with column 20 above zero, or with column 10 equal to zero,
                            ' keeps its columns but gets no fill, labels or bracing.
                            If SharedState.CadData(i, 20) > 0 Then
                                ' Continue For moves to the next CadData row. No y flip is active
                                ' at this point, so the skip leaves the transform unchanged.
                                Continue For
                            End If
                            ' This test reads the row through _previewIndex, which the floor
                            ' branch set to i. The column 20 test above reads i directly.
                            If SharedState.CadData(_previewIndex, 10) = 0 Then
                                Continue For
                            End If
                            ' Light grey panel fill, the same in both print modes.
                            fillBrush.Dispose()
                            ' RGB builds an OLE colour value and ColorTranslator.FromOle turns it
                            ' into a Color, so this is the grey with all three components 208.
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208))) '塗りつぶし色
                            ' The fill starts 50 inside each column centre, at the column edges,
                            ' and 50 inside the band. Ends at x 1000 and 2820 on floor 1 give X
                            ' 1050, width 1720, Y 550 and height 2400.
                            If _feedName > _paperName Then
                                ' The swap makes _feedName the smaller x, so the fill, the label
                                ' centre and every bracing diagonal run from left to right
                                ' whichever end the row lists first. Example: ends 2820 and 1000
                                ' become 1000 and 2820. The columns were drawn before the swap and
                                ' are not affected.
                                Dim swapX As Double = _feedName
                                _feedName = _paperName
                                _paperName = swapX
                            End If
                            r.X = Int(_feedName + 50)
                            r.Y = Int(_listItems + 50)
                            ' Math.Abs keeps the sizes positive. The height on floor 2 is |3350 -
                            ' 5950| = 2600, and the floor 3 band 6300 to 9000 gives the same 2600.
                            r.Width = Int(Math.Abs(_feedName + 50 - (_paperName - 50)))
                            r.Height = Int(Math.Abs(_listItems + 50 - (_printerName - 50)))
                            g.FillRectangle(fillBrush, r)
                            ' Text is drawn inside a y flip, which is why ty below uses the
                            ' negated band midpoint. The flip at 319 cancels this one, so every
                            ' DrawString must sit between such a pair or the label comes out
                            ' mirrored.
                            g.ScaleTransform(1, -1)
                            ' Setting Color changes the grey brush just created, so the type label
                            ' and the bracing label below are both drawn with it in black.
                            fillBrush.Color = Color.Black
                            ' Column 9 picks the wall type label, 1 to 40. Any other value leaves
                            ' _currentText as it was set for an earlier wall.
                            If SharedState.CadData(_previewIndex, 9) = 1 Then
                                _currentText = Messages.iqy
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 2 Then
                                _currentText = Messages.iqz
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 3 Then
                                _currentText = Messages.ira
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 4 Then
                                _currentText = Messages.irb
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 5 Then
                                _currentText = Messages.irc
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 6 Then
                                _currentText = Messages.ird
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 7 Then
                                _currentText = Messages.ire
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 8 Then
                                _currentText = Messages.irf
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 9 Then
                                _currentText = Messages.irg
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 10 Then
                                _currentText = Messages.irh
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 11 Then
                                _currentText = Messages.iri
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 12 Then
                                _currentText = Messages.irj
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 13 Then
                                _currentText = Messages.irk
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 14 Then
                                _currentText = Messages.qib
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 15 Then
                                _currentText = Messages.irl
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 16 Then
                                _currentText = Messages.irm
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 17 Then
                                _currentText = Messages.irn
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 18 Then
                                _currentText = Messages.iro
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 19 Then
                                _currentText = Messages.iup
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 20 Then
                                _currentText = Messages.iuq
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 21 Then
                                _currentText = Messages.iur
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 22 Then
                                _currentText = Messages.ius
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 23 Then
                                _currentText = Messages.iut
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 24 Then
                                _currentText = Messages.iuu
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 25 Then
                                _currentText = Messages.iuv
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 26 Then
                                _currentText = Messages.iuw
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 27 Then
                                _currentText = Messages.iux
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 28 Then
                                _currentText = Messages.iuy
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 29 Then
                                _currentText = Messages.iuz
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 30 Then
                                _currentText = Messages.iva
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 31 Then
                                _currentText = Messages.ivb
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 32 Then
                                _currentText = Messages.ivc
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 33 Then
                                _currentText = Messages.ivd
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 34 Then
                                _currentText = Messages.ive
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 35 Then
                                _currentText = Messages.ivf
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 36 Then
                                _currentText = Messages.ivg
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 37 Then
                                _currentText = Messages.ivh
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 38 Then
                                _currentText = Messages.ivi
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 39 Then
                                _currentText = Messages.ivj
                            End If
                            If SharedState.CadData(_previewIndex, 9) = 40 Then
                                _currentText = Messages.ivk
                            End If
                            ' The column 65 value is appended, formatted with the Messages.idb
                            ' format string.
                            _currentText = _currentText & Format(SharedState.CadData(_previewIndex, 65), Messages.idb)
                            ' Measures with a layout width of 2000. The size returned sets both
                            ' centring offsets below.
                            sz = g.MeasureString(_currentText, textFont, 2000, sf)
                            ' tx puts the label's centre at the midpoint of the two end x values.
                            ' Example: ends 1000 and 2820 give a midpoint of 1910, and a measured
                            ' width of 600 gives tx 1610. Flipping y leaves x unchanged, so no
                            ' negation is needed here.
                            tx = (_feedName + _paperName) / 2 - sz.Width / 2
                            ' Centres the label on the frame. In the flipped space the band
                            ' midpoint is negated, and half the text height is taken off so the
                            ' text's middle lands on it. For the band 500 to 3000 this is -1750 -
                            ' h/2.
                            ty = (-(_listItems + _printerName) / 2) - sz.Height / 2
                            ' The position is given in the flipped space. After the flip that
                            ' follows, it corresponds to the vertical middle of the band.
                            g.DrawString(_currentText, textFont, fillBrush, tx, ty)
                            ' Restores the y direction before the bracing lines, which are drawn
                            ' in the same unflipped space as the columns and fill.
                            g.ScaleTransform(1, -1)

                            ' Bracing lines use a thin black pen in colour and in black and white
                            ' alike.
                            linePen.Color = Color.Black
                            ' The width changes only on the current row's pen. The next wall row
                            ' disposes this pen and makes a new one 30 wide, so the thinner width
                            ' never reaches a later column outline.
                            linePen.Width = 10
                            ' Column 13 is the bracing code. Codes 1, 4 and 7 draw one diagonal,
                            ' from the lower y at the left end to the upper y at the right end.
                            ' Codes 2, 5 and 8 draw the other diagonal, and 3, 6 and 9 draw both
                            ' as a cross. Each group of three picks its own label: ivl, ivm or
                            ' ivn. Codes above 9 draw no line and leave _currentText holding the
                            ' type and strength label, which is then drawn a second time below.
                            Select Case SharedState.CadData(_previewIndex, 13)
                                Case 0
                                    ' Code 0 moves on to the next i with no bracing label. The
                                    ' flip from 192 was already undone at 319, so the transform
                                    ' stays balanced.
                                    Continue For
                                Case 1
                                    ' Case 1 example: ends 1000 and 2820 on floor 1 give a line
                                    ' from (1050, 500) to (2770, 3000). Unlike the fill, the line
                                    ' is inset only in x. In y it runs from the band bottom to the
                                    ' band top.
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivl
                                Case 2
                                    ' Case 2 swaps only the y values, so the same wall gives a
                                    ' line from (1050, 3000) to (2770, 500).
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivl
                                Case 3
                                    ' Case 3 draws the Case 1 line, then refills ea with the Case
                                    ' 2 line, so the two diagonals cross at the centre of the
                                    ' panel, at (1910, 1750) for the example wall.
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivl
                                Case 4
                                    ' Codes 4 to 6 repeat the geometry of codes 1 to 3 line for
                                    ' line, with ivm as the label. Codes 7 to 9 do the same with
                                    ' ivn.
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivm
                                Case 5
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivm
                                Case 6
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivm
                                Case 7
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivn
                                Case 8
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivn
                                Case 9
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_listItems)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_printerName)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    ea(1) = Int(_feedName + 50)
                                    ea(2) = Int(_printerName)
                                    ea(3) = Int(_paperName - 50)
                                    ea(4) = Int(_listItems)
                                    g.DrawLine(linePen, ea(1), ea(2), ea(3), ea(4))
                                    _currentText = Messages.ivn
                            End Select
                            ' A second flip for the bracing label. The type label's flip was
                            ' already undone, so this pair stands on its own.
                            g.ScaleTransform(1, -1)
                            ' The bracing label is measured afresh, because its length can differ
                            ' from the type label's. For codes above 9 this measures the type
                            ' label text again.
                            sz = g.MeasureString(_currentText, textFont, 2000, sf)
                            tx = (_feedName + _paperName) / 2 - sz.Width / 2
                            ' Adding half the height instead of subtracting it puts the top of the
                            ' bracing label at the bottom of the type label, so the two lines
                            ' stack without overlapping.
                            ty = -(_listItems + _printerName) / 2 + sz.Height / 2
                            ' Example: for the band 500 to 3000 and a text height of 900, ty =
                            ' -1750 + 450 = -1300. A type label also 900 high sat at -2200, so it
                            ' ends at -1300, exactly where this one starts.
                            g.DrawString(_currentText, textFont, fillBrush, tx, ty)
                            ' Undoes the flip, leaving the transform as it was when this row
                            ' began.
                            g.ScaleTransform(1, -1)
                        ElseIf (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And _
                            SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                            SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                            ' Reached when the row is not a type 4 wall with both ends on the axis
                            ' but its start y is on the axis. The ElseIf chain stops at the first
                            ' true branch, so a type 41 row with both ends on the axis ends here
                            ' and gets only its start column, and a type 6 row can only ever show
                            ' its start column.
                            linePen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                linePen = New System.Drawing.Pen(Brushes.Blue, 30)
                            Else
                                linePen = New System.Drawing.Pen(Brushes.Black, 30)
                            End If
                            linePen.Width = 30
                            If SharedState.CadData(i, 8) = 1 Then
                                ' Only the start column is drawn, at column 1's x. No length
                                ' check, fill, label or bracing applies to rows that reach this
                                ' branch.
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                r.Y = 500
                                r.Width = 100
                                r.Height = 2500
                                g.DrawRectangle(linePen, r)
                            ElseIf SharedState.CadData(i, 8) = 2 Then
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                r.Y = 3300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                            ElseIf SharedState.CadData(i, 8) = 3 Then
                                r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                r.Y = 6300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                            End If
                        ElseIf (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41) And _
                            SharedState.CadData(i, 4) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                            SharedState.CadData(i, 4) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                            ' Reached only when the start y is off the axis and the end y is on
                            ' it. Type 6 is left out of this test, so a type 6 row whose end alone
                            ' lies on the axis draws nothing.
                            linePen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                linePen = New System.Drawing.Pen(Brushes.Blue, 30)
                            Else
                                linePen = New System.Drawing.Pen(Brushes.Black, 30)
                            End If
                            linePen.Width = 30
                            If SharedState.CadData(i, 8) = 1 Then
                                ' The column sits at the end x from column 3, in the same floor
                                ' bands as the other branches.
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 500
                                r.Width = 100
                                r.Height = 2500
                                g.DrawRectangle(linePen, r)
                            ElseIf SharedState.CadData(i, 8) = 2 Then
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 3300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                            ElseIf SharedState.CadData(i, 8) = 3 Then
                                r.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                r.Y = 6300
                                r.Width = 100
                                r.Height = 2700
                                g.DrawRectangle(linePen, r)
                            End If
                        End If
                    End If
                Next
            End If
        Next
        linePen.Width = 30
        ' This pass runs after every frame is drawn, so post bars are painted over column outlines
        ' and wall fills.
        For cnt = 1 To SharedState.SinCount

            ' Same axis filter as the first pass. Posts become solid fills drawn with fillBrush,
            ' not pen outlines.
            If SharedState.AxisDisplay = 1 And SharedState.SinData(cnt, 0) = 2 And SharedState.SinData(cnt, 9) = SharedState.YTori Then
                For i = 1 To SharedState.LineCount

                    ' Type 8 rows on the axis are posts. The scan sets x, y and k to 1 for floors
                    ' 1, 2 and 3 when a type 4 or 41 wall has either end, or a type 6 wall has its
                    ' start, within SakuzuGosa of the post in both coordinates.
                    If SharedState.CadData(i, 0) = 8 And _
                        SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                        SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                        ' The flags are cleared for each post, so the floors found for one post
                        ' never carry over to the next.
                        x = 0
                        y = 0
                        k = 0
                        ' Scans every row, not only the ones on this axis.
                        For s = 1 To SharedState.LineCount
                            ' Each floor has three tests joined by ElseIf: the start point of a
                            ' type 4 or 41 wall, the end point of a type 4 or 41 wall, and the
                            ' start point of a type 6 wall. Flags are only ever set to 1, so one
                            ' matching row on a floor is enough. Example: a post at (2000, 4550)
                            ' and a floor 1 wall from (2000, 4550) to (3800, 4550) set x to 1
                            ' through the first test.
                            If SharedState.CadData(s, 8) = 1 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                x = 1
                            ElseIf SharedState.CadData(s, 8) = 1 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                x = 1
                            ElseIf SharedState.CadData(s, 8) = 1 And SharedState.CadData(s, 0) = 6 And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                x = 1
                            End If
                            ' The floor 2 chain is a separate If, so each row s is checked here
                            ' whatever the floor 1 chain found. A row has a single column 8 value,
                            ' so it can set at most one of the three flags.
                            If SharedState.CadData(s, 8) = 2 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                y = 1
                            ElseIf SharedState.CadData(s, 8) = 2 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                y = 1
                            ElseIf SharedState.CadData(s, 8) = 2 And SharedState.CadData(s, 0) = 6 And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                y = 1
                            End If
                            If SharedState.CadData(s, 8) = 3 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                k = 1
                            ElseIf SharedState.CadData(s, 8) = 3 And (SharedState.CadData(s, 0) = 4 Or SharedState.CadData(s, 0) = 41) And _
                                SharedState.CadData(s, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                k = 1
                            ElseIf SharedState.CadData(s, 8) = 3 And SharedState.CadData(s, 0) = 6 And _
                                SharedState.CadData(s, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                SharedState.CadData(s, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                k = 1
                            End If
                        Next

                        ' With Kaidate 1, a post reached on floors 1 and 2 gets one bar from 500
                        ' to 6000. Floor 2 alone gives 3000 to 6000, and floor 1 alone gives 500
                        ' to 3300. With Kaidate 2, a post reached on one floor only gets the same
                        ' bar for floor 1 or 2, and 6000 to 9000 for floor 3. Kaidate 0, or a post
                        ' on no floor, draws nothing.
                        If SharedState.Kaidate = 1 And x = 1 And y = 1 Then
                            ' Kaidate 1 never looks at k, so a post matched only on floor 3 gets
                            ' no bar. Any Kaidate other than 1 or 2 matches no branch. The post
                            ' fill is red in colour printing and black otherwise, with a new brush
                            ' made for each post.
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            r.Height = 5500
                            g.FillRectangle(fillBrush, r)

                        ElseIf SharedState.Kaidate = 1 And x = 0 And y = 1 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            ' The bar starts at 3000, the top of the floor 1 band, so it covers
                            ' the 300 gap below floor 2 as well as the floor 2 band.
                            r.Y = 3000
                            r.Width = 100
                            r.Height = 3000
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 1 And x = 1 And y = 0 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            ' 500 + 2800 = 3300, so the bar runs up through the gap to the bottom
                            ' of the floor 2 band.
                            r.Height = 2800
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 1 And y = 1 And k = 1 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            ' Kaidate 2 with all three floors gives one bar from 500 to 9000,
                            ' running through both gaps.
                            r.Height = 8500
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 0 And y = 1 And k = 1 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            ' Floors 2 and 3 without floor 1 give 3000 to 9000, starting at the
                            ' top of the floor 1 band.
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 3000
                            r.Width = 100
                            r.Height = 6000
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 1 And y = 1 And k = 0 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            ' Under Kaidate 2, floors 1 and 2 without floor 3 give 500 to 6000,
                            ' the same bar as Kaidate 1 with both floors.
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            r.Height = 5500
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 1 And y = 0 And k = 1 Then
                            ' Floors 1 and 3 without floor 2 give two separate fills, 500 to 3300
                            ' and 6000 to 9000, so 3300 to 6000 stays empty although the post is
                            ' found above and below it.
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            r.Height = 2800
                            g.FillRectangle(fillBrush, r)
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 6000
                            r.Width = 100
                            r.Height = 3000
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 1 And y = 0 And k = 0 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 500
                            r.Width = 100
                            r.Height = 2800
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 0 And y = 1 And k = 0 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 3000
                            r.Width = 100
                            r.Height = 3000
                            g.FillRectangle(fillBrush, r)
                        ElseIf SharedState.Kaidate = 2 And x = 0 And y = 0 And k = 1 Then
                            fillBrush.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                fillBrush = New System.Drawing.SolidBrush(Color.Red)
                            Else
                                fillBrush = New System.Drawing.SolidBrush(Color.Black)
                            End If
                            r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            r.Y = 6000
                            r.Width = 100
                            r.Height = 3000
                            ' The floor 3 bar starts at 6000, the top of the floor 2 band, so it
                            ' also covers the gap below the floor 3 band.
                            g.FillRectangle(fillBrush, r)
                        End If
                    End If
                Next
            End If
        Next
        linePen.Width = 30
        ' Type 9 rows on the axis become solid bars over the floor band given by column 8. This
        ' pass runs last, so these bars cover any column or post drawn earlier at the same x.
        For cnt = 1 To SharedState.SinCount
            ' Type 9 rows get nothing from the first two passes, so this pass is the only place
            ' they are drawn.
            If SharedState.AxisDisplay = 1 And SharedState.SinData(cnt, 0) = 2 And SharedState.SinData(cnt, 9) = SharedState.YTori Then
                For i = 1 To SharedState.LineCount
                    ' Only the start y in column 2 is compared with the axis, and only the start x
                    ' in column 1 places the bar. Columns 3 and 4 are not read for type 9 rows.
                    If SharedState.CadData(i, 0) = 9 And SharedState.CadData(i, 8) = 1 And _
                        SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                        SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                        fillBrush.Dispose()
                        If Checkカラー印刷.Checked = True Then
                            ' Colour printing uses RGB(51, 0, 204), and black and white printing
                            ' uses mid grey 128. A new brush is made for each bar after the
                            ' previous one is disposed.
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204))) '塗りつぶし色
                        Else
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128))) '塗りつぶし色
                        End If

                        ' The floor 1 bar covers the same rectangle as a floor 1 column outline,
                        ' and floors 2 and 3 follow the same pattern with their own bands.
                        r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                        r.Y = 500
                        r.Width = 100
                        r.Height = 2500
                        g.FillRectangle(fillBrush, r)

                    ElseIf SharedState.CadData(i, 0) = 9 And SharedState.CadData(i, 8) = 2 And _
                        SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                        SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                        fillBrush.Dispose()
                        If Checkカラー印刷.Checked = True Then
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204))) '塗りつぶし色
                        Else
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128))) '塗りつぶし色
                        End If
                        r.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                        r.Y = 3300
                        r.Width = 100
                        r.Height = 2700
                        g.FillRectangle(fillBrush, r)
                    ElseIf SharedState.CadData(i, 0) = 9 And SharedState.CadData(i, 8) = 3 And _
                        SharedState.CadData(i, 2) >= SharedState.SinData(cnt, 2) - SharedState.SakuzuGosa And _
                        SharedState.CadData(i, 2) <= SharedState.SinData(cnt, 2) + SharedState.SakuzuGosa Then
                        fillBrush.Dispose()
                        If Checkカラー印刷.Checked = True Then
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204))) '塗りつぶし色
                        Else
                            fillBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128))) '塗りつぶし色
                        End If
                        r.X = Int(Val(SharedState.CadData(i, 1) - 50))
                        r.Y = 6300
                        r.Width = 100
                        r.Height = 2700
                        g.FillRectangle(fillBrush, r)
                    End If
                Next
            End If
        Next

        ' Releases the pens, brushes, font and StringFormat held at this point. Sizes measured
        ' earlier are plain values and need no release.
        linePen.Dispose()
        fillBrush.Dispose()
        hatch.Dispose()
        textFont.Dispose()
        sf.Dispose()
        ' Multiplies the transform by the inverse of a (_scale, -_scale) scale. It then moves the
        ' origin by half the canvas width and a top offset of 50, 185 or 85 plus PTop, chosen by
        ' _cachedFeedSetting and ResetMarker. Anything drawn on g after this uses that coordinate
        ' space.
        g.ScaleTransform(1 / _scale, -1 / _scale)
        ' Example: with _cachedFeedSetting 1, ResetMarker 0 and PTop 13, the vertical translation
        ' is -198 (-185 - 13). With _cachedFeedSetting other than 1, ResetMarker is not read, and
        ' PTop 13 gives -98.
        If _cachedFeedSetting = 1 Then
            If ResetMarker = 1 Then
                g.TranslateTransform(-_canvasWidth / 2, -50 - SharedState.PTop)
            Else
                g.TranslateTransform(-_canvasWidth / 2, -185 - SharedState.PTop)
            End If
        Else
            g.TranslateTransform(-_canvasWidth / 2, -85 - SharedState.PTop)
        End If
        ' Blocks the calling thread for 100 ms, then lets the form process queued messages before
        ' returning.
        Threading.Thread.Sleep(100)
        ' DoEvents runs the handlers for queued messages, such as paint or input events, on this
        ' thread before returning, so form state can change before the caller's next step.
        Application.DoEvents()
    End Sub

End Class
End Namespace
