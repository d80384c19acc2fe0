' Draws, onto a Graphics surface, an elevation of the CadData rows that lie on one reference line
' taken from row NTori of NanameSinData. A row's column 2 (and column 4 for its far end) becomes
' the horizontal drawing position. Column 8 chooses one of two vertical bands: y 500 to 3000 or y
' 3300 to 6000. Three passes run in order over rows 1 to LineCount: outlined posts at row ends,
' with a shaded, captioned and diagonally marked panel between the ends of fully matching type-4
' rows; filled bars for type-8 rows, sized by which bands meet at their point; then filled bars
' for type-9 rows. The panel steps read the span, band and row index back from the fields
' _feedName, _paperName, _listItems, _printerName and _previewIndex, which the post step sets for
' the same row.
Imports System.Drawing.Drawing2D
Imports StructuralCalc
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws nothing, and only disposes its drawing objects, unless column 0 of NanameSinData row
    ''' NTori equals 4. Text is drawn between paired ScaleTransform(1, -1) calls, so the transform
    ''' the caller set is back in force after each caption.
    ''' </summary>
    Private Sub DrawCadData(ByVal g As Graphics)

        ' Colours built with RGB are OLE colour integers, so ColorTranslator.FromOle converts
        ' them. The pen and fill brush start black; every later colour change disposes the old
        ' object and creates a new one in the same variable.
        Dim myPen As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fillBrush As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim hb1 As HatchBrush
        hb1 = New HatchBrush(HatchStyle.ForwardDiagonal, Color.Black, Color.White)
        Dim myFont As Font
        Dim sud1, sud2 As Integer
        Dim Kabeatu As Single
        Dim lowerFound, upperFound As Integer
        Dim fontSize As Single
        fontSize = 800
        ' One 800-point font serves both captions of every panel; MeasureString below uses it to
        ' centre each label.
        myFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim 検索用解除 As Integer
        Dim fillPnt() As Point
        Dim SutenArea As System.Drawing.Rectangle
        Dim cx, cy As Single
        Dim drawFormat As New StringFormat
        Dim stringSize As SizeF
        Dim restr As String
        Dim Pt1, Pt2, Pt3 As Point
        Pt1 = New Point(-3000, -3000)
        Pt2 = New Point(-1000, -3000)
        Pt3 = New Point(-2500, -500)
        fillPnt = {Pt1, Pt2, Pt3}
        ' KakeAreas(1) to KakeAreas(4) hold x1, y1, x2, y2 for each diagonal line drawn on a
        ' panel.
        Dim KakeAreas(4) As Single

        restr = ""

        ' Any runtime error, such as an out-of-range CadData index, skips the failing statement
        ' and carries on, so a bad row gives partial drawing instead of an exception; an error
        ' inside an If condition resumes at the first statement of that If's body.
        On Error Resume Next

        ' The reference line starts at (column 2, column 1) and ends at (column 4, column 3) of
        ' NanameSinData row NTori.
        If NanameSinData(NTori, 0) = 4 Then
            ' Kabeatu is the change in column 1 per unit of column 2 along the reference line.
            ' Every on-line test below predicts column 1 at a row's x as (x - line start x) *
            ' Kabeatu + line start column 1, and accepts it within plus or minus SakuzuGosa.
            ' Example: start (0, 100) and end (1000, 600) give 0.5, so a point at x 400 must have
            ' column 1 within SakuzuGosa of 300.
            Kabeatu = (NanameSinData(NTori, 3) - NanameSinData(NTori, 1)) / (NanameSinData(NTori, 4) - NanameSinData(NTori, 2))
            '縦線を書く
            For sud1 = 1 To LineCount
                ' Horizontal pre-filter. A row passes if it is of type 4, 41 or 6 with its start x
                ' between the line's start x and end x, widened by SakuzuGosa. Because And binds
                ' tighter than Or, a row also passes when its end x alone is in that range,
                ' whatever its type. The range test expects the line's start x to be the smaller
                ' one.
                If (CadData(sud1, 0) = 4 Or CadData(sud1, 0) = 41 Or CadData(sud1, 0) = 6) And (CadData(sud1, 2) >= NanameSinData(NTori, 2) - SakuzuGosa And CadData(sud1, 2) <= NanameSinData(NTori, 4) + SakuzuGosa) Or _
                 (CadData(sud1, 4) >= NanameSinData(NTori, 2) - SakuzuGosa And CadData(sud1, 4) <= NanameSinData(NTori, 4) + SakuzuGosa) Then

                    ' A type-4 row with both ends on the reference line gets posts at both ends
                    ' and, if the later conditions allow, the panel between them. Rows with only
                    ' one end on the line fall to the ElseIf branches further down.
                    If CadData(sud1, 0) = 4 _
                    And CadData(sud1, 1) >= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa _
                    And CadData(sud1, 1) <= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa _
                    And CadData(sud1, 3) >= ((CadData(sud1, 4) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa _
                    And CadData(sud1, 3) <= ((CadData(sud1, 4) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                        ' The previous pen is disposed before the variable is reassigned. The new
                        ' pen is blue when colour printing is checked and black otherwise, and it
                        ' is 30 wide for post outlines.
                        myPen.Dispose()
                        If Checkカラー印刷.Checked Then
                            myPen = New Pen(Brushes.Blue)
                        Else
                            myPen = New Pen(Brushes.Black)
                        End If

                        myPen.Width = 30


                        ' Column 8 = 1 puts the row in the lower band, y 500 to 3000. Each end
                        ' gets a 100-wide outline centred on its x; for example, x 1200 gives X
                        ' 1150.
                        If CadData(sud1, 8) = 1 Then
                            SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                            SutenArea.Y = 500
                            SutenArea.Width = 100
                            SutenArea.Height = 2500
                            g.DrawRectangle(myPen, SutenArea)

                            SutenArea.X = Int(Val(CadData(sud1, 4)) - 50)
                            SutenArea.Y = 500
                            SutenArea.Width = 100
                            SutenArea.Height = 2500
                            g.DrawRectangle(myPen, SutenArea)
                            ' The span is stored left to right, so the panel width and caption
                            ' centre come out the same whichever direction the row was drawn in.
                            If CadData(sud1, 2) < CadData(sud1, 4) Then
                                _feedName = Val(CadData(sud1, 2))
                                _paperName = Val(CadData(sud1, 4))
                            Else
                                _feedName = Val(CadData(sud1, 4))
                                _paperName = Val(CadData(sud1, 2))
                            End If
                            ' _listItems and _printerName hold the band's bottom and top y.
                            ' _previewIndex keeps the row so the panel steps can read its columns
                            ' 10, 9, 65 and 13.
                            _listItems = 500
                            _printerName = 3000
                            _previewIndex = sud1
                            ' Length of the row between its endpoints, truncated to a whole
                            ' number. Example: ends (0, 0) and (800, 600) give 1000.
                            SumSyahen = Fix(Math.Sqrt(((CadData(sud1, 3) - CadData(sud1, 1)) ^ 2) + ((CadData(sud1, 4) - CadData(sud1, 2)) ^ 2)))
                            ' Short rows skip the panel and go straight to the next row. The limit
                            ' is 899, or 599 when Miman900Chk is set. A short row keeps its panel
                            ' only when DFRenkabe is True and its column 33 is not 5. Example:
                            ' length 700 with DFRenkabe False is skipped under the 899 limit but
                            ' passes under the 599 limit. The posts have already been drawn in
                            ' either case.
                            If Miman900Chk = False Then
                                If SumSyahen < 899 Then
                                    If DFRenkabe = False Then
                                        GoTo SinEnd
                                    End If
                                    If Val(CadData(sud1, 33)) = 5 Then
                                        GoTo SinEnd
                                    End If
                                End If

                            Else
                                If SumSyahen < 599 Then
                                    If DFRenkabe = False Then
                                        GoTo SinEnd
                                    End If
                                    If Val(CadData(sud1, 33)) = 5 Then
                                        GoTo SinEnd
                                    End If
                                End If
                            End If

                        ElseIf CadData(sud1, 8) = 2 Then
                            ' Column 8 = 2 puts the row in the upper band, y 3300 to 6000, with
                            ' the same post outline, stored span and length rule as the lower
                            ' band. When column 8 is neither 1 nor 2, no posts are drawn, and the
                            ' stored span and _previewIndex keep the values from an earlier
                            ' matched row.
                            SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                            SutenArea.Y = 3300
                            SutenArea.Width = 100
                            SutenArea.Height = 2700
                            g.DrawRectangle(myPen, SutenArea)

                            SutenArea.X = Int(Val(CadData(sud1, 4)) - 50)
                            SutenArea.Y = 3300
                            SutenArea.Width = 100
                            SutenArea.Height = 2700
                            g.DrawRectangle(myPen, SutenArea)

                            If CadData(sud1, 2) < CadData(sud1, 4) Then
                                _feedName = Val(CadData(sud1, 2))
                                _paperName = Val(CadData(sud1, 4))
                            Else
                                _feedName = Val(CadData(sud1, 4))
                                _paperName = Val(CadData(sud1, 2))
                            End If
                            _listItems = 3300
                            _printerName = 6000
                            _previewIndex = sud1
                            SumSyahen = Fix(Math.Sqrt(((CadData(sud1, 3) - CadData(sud1, 1)) ^ 2) + ((CadData(sud1, 4) - CadData(sud1, 2)) ^ 2)))
                            If Miman900Chk = False Then
                                If SumSyahen < 899 Then
                                    If DFRenkabe = False Then
                                        GoTo SinEnd
                                    End If
                                    If Val(CadData(sud1, 33)) = 5 Then
                                        GoTo SinEnd
                                    End If
                                End If


                            Else
                                If SumSyahen < 599 Then
                                    If DFRenkabe = False Then
                                        GoTo SinEnd
                                    End If
                                    If Val(CadData(sud1, 33)) = 5 Then
                                        GoTo SinEnd
                                    End If
                                End If
                            End If
                        End If


                        ' A positive column 20 suppresses the panel, so only the posts remain for
                        ' this row.
                        If CadData(sud1, 20) > 0 Then

                        Else
                            myPen.Width = 50
                            ' Column 10 of the stored row must be non-zero for the panel to be
                            ' shaded and labelled.
                            If CadData(_previewIndex, 10) = 0 Then

                            Else
                                ' The fill brush is swapped for light grey, and the old brush is
                                ' disposed first.
                                fillBrush.Dispose()
                                fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208)))
                                ' This is the inner rectangle between the two post outlines, inset
                                ' 50 from each post centre and from each band edge. Example: a
                                ' span of 1000 to 2820 in the lower band gives X 1050, Y 550,
                                ' width 1720 and height 2400.
                                SutenArea.X = Int(_feedName + 50)
                                SutenArea.Y = Int(_listItems + 50)
                                SutenArea.Width = Int(Math.Abs(_feedName + 50 - (_paperName - 50)))
                                SutenArea.Height = Int(Math.Abs(_listItems + 50 - (_printerName - 50)))
                                g.FillRectangle(fillBrush, SutenArea)
                                ' This flips the y axis so that text renders upright. Every
                                ' caption is bracketed by one flip before and one after, and the
                                ' second ScaleTransform(1, -1) cancels the first. Dropping either
                                ' call leaves all later drawing mirrored.
                                g.ScaleTransform(1, -1)

                                ' The same brush, now black, paints both captions.
                                fillBrush.Color = Color.Black

                                ' Column 9 selects one of 40 caption strings. A value outside 1 to
                                ' 40 leaves _currentText as it was set for an earlier row.
                                If CadData(_previewIndex, 9) = 1 Then
                                    _currentText = Messages.iqy()
                                End If
                                If CadData(_previewIndex, 9) = 2 Then
                                    _currentText = Messages.iqz()
                                End If
                                If CadData(_previewIndex, 9) = 3 Then
                                    _currentText = Messages.ira()
                                End If
                                If CadData(_previewIndex, 9) = 4 Then
                                    _currentText = Messages.irb()
                                End If
                                If CadData(_previewIndex, 9) = 5 Then
                                    _currentText = Messages.irc()
                                End If
                                If CadData(_previewIndex, 9) = 6 Then
                                    _currentText = Messages.ird()
                                End If
                                If CadData(_previewIndex, 9) = 7 Then
                                    _currentText = Messages.ire()
                                End If
                                If CadData(_previewIndex, 9) = 8 Then
                                    _currentText = Messages.irf()
                                End If
                                If CadData(_previewIndex, 9) = 9 Then
                                    _currentText = Messages.irg()
                                End If
                                If CadData(_previewIndex, 9) = 10 Then
                                    _currentText = Messages.irh()
                                End If
                                If CadData(_previewIndex, 9) = 11 Then
                                    _currentText = Messages.iri()
                                End If
                                If CadData(_previewIndex, 9) = 12 Then
                                    _currentText = Messages.irj()
                                End If
                                If CadData(_previewIndex, 9) = 13 Then
                                    _currentText = Messages.irk()
                                End If
                                If CadData(_previewIndex, 9) = 14 Then
                                    _currentText = Messages.qib()
                                End If
                                If CadData(_previewIndex, 9) = 15 Then
                                    _currentText = Messages.irl()
                                End If
                                If CadData(_previewIndex, 9) = 16 Then
                                    _currentText = Messages.irm()
                                End If
                                If CadData(_previewIndex, 9) = 17 Then
                                    _currentText = Messages.irn()
                                End If
                                If CadData(_previewIndex, 9) = 18 Then
                                    _currentText = Messages.iro()
                                End If
                                If CadData(_previewIndex, 9) = 19 Then
                                    _currentText = Messages.iup()
                                End If
                                If CadData(_previewIndex, 9) = 20 Then
                                    _currentText = Messages.iuq()
                                End If
                                If CadData(_previewIndex, 9) = 21 Then
                                    _currentText = Messages.iur()
                                End If
                                If CadData(_previewIndex, 9) = 22 Then
                                    _currentText = Messages.ius()
                                End If
                                If CadData(_previewIndex, 9) = 23 Then
                                    _currentText = Messages.iut()
                                End If
                                If CadData(_previewIndex, 9) = 24 Then
                                    _currentText = Messages.iuu()
                                End If
                                If CadData(_previewIndex, 9) = 25 Then
                                    _currentText = Messages.iuv()
                                End If
                                If CadData(_previewIndex, 9) = 26 Then
                                    _currentText = Messages.iuw()
                                End If
                                If CadData(_previewIndex, 9) = 27 Then
                                    _currentText = Messages.iux()
                                End If
                                If CadData(_previewIndex, 9) = 28 Then
                                    _currentText = Messages.iuy()
                                End If
                                If CadData(_previewIndex, 9) = 29 Then
                                    _currentText = Messages.iuz()
                                End If
                                If CadData(_previewIndex, 9) = 30 Then
                                    _currentText = Messages.iva()
                                End If
                                If CadData(_previewIndex, 9) = 31 Then
                                    _currentText = Messages.ivb()
                                End If
                                If CadData(_previewIndex, 9) = 32 Then
                                    _currentText = Messages.ivc()
                                End If
                                If CadData(_previewIndex, 9) = 33 Then
                                    _currentText = Messages.ivd()
                                End If
                                If CadData(_previewIndex, 9) = 34 Then
                                    _currentText = Messages.ive()
                                End If
                                If CadData(_previewIndex, 9) = 35 Then
                                    _currentText = Messages.ivf()
                                End If
                                If CadData(_previewIndex, 9) = 36 Then
                                    _currentText = Messages.ivg()
                                End If
                                If CadData(_previewIndex, 9) = 37 Then
                                    _currentText = Messages.ivh()
                                End If
                                If CadData(_previewIndex, 9) = 38 Then
                                    _currentText = Messages.ivi()
                                End If
                                If CadData(_previewIndex, 9) = 39 Then
                                    _currentText = Messages.ivj()
                                End If
                                If CadData(_previewIndex, 9) = 40 Then
                                    _currentText = Messages.ivk()
                                End If


                                ' Column 9's caption is followed by column 65, formatted with the
                                ' pattern returned by Messages.idb.
                                _currentText = _currentText & Format(CadData(_previewIndex, 65), Messages.idb())
                                ' Measuring with a layout width of 2000 wraps long captions. The
                                ' measured size is used only to centre the text.
                                stringSize = g.MeasureString(_currentText, myFont, 2000, drawFormat)
                                ' The caption is centred on the panel midpoint, and y is negated
                                ' because the axis is flipped. Example: a span of 1000 to 2820,
                                ' the band 500 to 3000 and text 800 by 300 give cx 1910 - 400 =
                                ' 1510 and cy -1750 - 150 = -1900.
                                cx = (((_feedName + _paperName) / 2) - (stringSize.Width / 2))
                                cy = -(_listItems + _printerName) / 2 - (stringSize.Height / 2)
                                g.DrawString(_currentText, myFont, fillBrush, cx, cy)
                                ' Restores the unflipped axis before the diagonals, which use the
                                ' drawing coordinates directly.
                                g.ScaleTransform(1, -1)


                                ' Diagonals are drawn with a thin black pen, whether or not colour
                                ' printing is checked.
                                myPen.Color = Color.Black
                                myPen.Width = 10
                                ' Column 13 picks the diagonal pattern and the second caption in
                                ' groups of three. Values 1, 4 and 7 draw from (left + 50, band
                                ' bottom) to (right - 50, band top); 2, 5 and 8 draw the opposite
                                ' diagonal; 3, 6 and 9 draw both as a cross. Values 1 to 3 use
                                ' caption ivl, 4 to 6 use ivm, and 7 to 9 use ivn. Any other value
                                ' draws no line and prints the first caption's text again as the
                                ' second label.
                                Select Case CadData(_previewIndex, 13)
                                    ' Zero means no diagonal and no second label. Jumping out here
                                    ' leaves the transform unflipped, because it was restored just
                                    ' above.
                                    Case 0
                                        GoTo SinEnd
                                    Case 1
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivl()
                                    Case 2
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)

                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivl()
                                    ' The cross is made of the two single diagonals drawn one
                                    ' after the other, reusing KakeAreas.
                                    Case 3
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivl()
                                    Case 4
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivm()
                                    Case 5
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivm()
                                    Case 6
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivm()
                                    Case 7
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivn()
                                    Case 8
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivn()
                                    Case 9
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_listItems)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_printerName)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        KakeAreas(1) = Int(_feedName + 50)
                                        KakeAreas(2) = Int(_printerName)
                                        KakeAreas(3) = Int(_paperName - 50)
                                        KakeAreas(4) = Int(_listItems)
                                        g.DrawLine(myPen, KakeAreas(1), KakeAreas(2), KakeAreas(3), KakeAreas(4))
                                        _currentText = Messages.ivn()
                                End Select
                                ' Flips again for the second caption; the flip after DrawString
                                ' restores the axis.
                                g.ScaleTransform(1, -1)
                                stringSize = g.MeasureString(_currentText, myFont, 2000, drawFormat)
                                cx = (((_feedName + _paperName) / 2) - (stringSize.Width / 2))
                                ' Adding half the height, where the first label subtracted it,
                                ' places this label directly after the first, one text height
                                ' further along, so the two do not overlap. Example: with a centre
                                ' of 1750 and a text height of 300, the first label starts at
                                ' -1900 and this one at -1600.
                                cy = -(_listItems + _printerName) / 2 + (stringSize.Height / 2)
                                g.DrawString(_currentText, myFont, fillBrush, cx, cy)
                                g.ScaleTransform(1, -1)

                            End If

                        End If
                    ElseIf (CadData(sud1, 0) = 4 Or CadData(sud1, 0) = 41 Or CadData(sud1, 0) = 6) And CadData(sud1, 1) >= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa _
                     And CadData(sud1, 1) <= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                        ' A type 4, 41 or 6 row whose start alone lies on the line gets an outline
                        ' only at its start x, in the band given by column 8. No span is stored
                        ' and no panel is drawn.
                        myPen.Dispose()
                        If Checkカラー印刷.Checked Then
                            myPen = New Pen(Brushes.Blue)
                        Else
                            myPen = New Pen(Brushes.Black)
                        End If
                        myPen.Width = 30

                        If CadData(sud1, 8) = 1 Then
                            SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                            SutenArea.Y = 500
                            SutenArea.Width = 100
                            SutenArea.Height = 2500
                            g.DrawRectangle(myPen, SutenArea)

                        ElseIf CadData(sud1, 8) = 2 Then
                            SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                            SutenArea.Y = 3300
                            SutenArea.Width = 100
                            SutenArea.Height = 2700
                            g.DrawRectangle(myPen, SutenArea)
                        End If
                    ElseIf (CadData(sud1, 0) = 4 Or CadData(sud1, 0) = 41) And CadData(sud1, 3) >= ((CadData(sud1, 4) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa _
                     And CadData(sud1, 3) <= ((CadData(sud1, 4) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                        ' A type 4 or 41 row whose end alone lies on the line gets an outline only
                        ' at its end x. Type 6 is not in this test, so a type-6 row that matches
                        ' only at its end draws nothing.
                        myPen.Dispose()
                        If Checkカラー印刷.Checked Then
                            myPen = New Pen(Brushes.Blue)
                        Else
                            myPen = New Pen(Brushes.Black)
                        End If
                        myPen.Width = 30

                        If CadData(sud1, 8) = 1 Then
                            SutenArea.X = Int(Val(CadData(sud1, 4)) - 50)
                            SutenArea.Y = 500
                            SutenArea.Width = 100
                            SutenArea.Height = 2500
                            g.DrawRectangle(myPen, SutenArea)

                        ElseIf CadData(sud1, 8) = 2 Then
                            SutenArea.X = Int(Val(CadData(sud1, 4)) - 50)
                            SutenArea.Y = 3300
                            SutenArea.Width = 100
                            SutenArea.Height = 2700
                            g.DrawRectangle(myPen, SutenArea)
                        End If
                    End If
                End If
' Every GoTo above lands here, which ends work on the current row and moves to the next. The pen
' and brush stay as the last row set them.
SinEnd:
            Next
            ' Second pass: type-8 rows whose start point lies on the reference line.
            myPen.Width = 30
            For sud1 = 1 To LineCount
                If CadData(sud1, 0) = 8 _
                    And CadData(sud1, 1) >= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa _
                    And CadData(sud1, 1) <= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                    ' Both flags are reset for each type-8 row. The inner scan sets lowerFound
                    ' when a band-1 row touches this point and upperFound when a band-2 row does.
                    lowerFound = 0
                    upperFound = 0
                    検索用解除 = 0
                    ' Scans every row, including rows off the reference line. A row matches if it
                    ' is of type 4 or 41 with its start or end within SakuzuGosa of this row's
                    ' start point in both coordinates, or of type 6 with its start there. Flags
                    ' are only ever set to 1, so one match per band is enough and further matches
                    ' change nothing.
                    For sud2 = 1 To LineCount
                        If CadData(sud2, 8) = 1 _
                            And (CadData(sud2, 0) = 4 Or CadData(sud2, 0) = 41) _
                            And CadData(sud2, 1) >= CadData(sud1, 1) - SakuzuGosa _
                            And CadData(sud2, 1) <= CadData(sud1, 1) + SakuzuGosa _
                            And CadData(sud2, 2) >= CadData(sud1, 2) - SakuzuGosa _
                            And CadData(sud2, 2) <= CadData(sud1, 2) + SakuzuGosa Then
                            lowerFound = 1
                        ElseIf CadData(sud2, 8) = 1 _
                            And (CadData(sud2, 0) = 4 Or CadData(sud2, 0) = 41) _
                            And CadData(sud2, 3) >= CadData(sud1, 1) - SakuzuGosa _
                            And CadData(sud2, 3) <= CadData(sud1, 1) + SakuzuGosa _
                            And CadData(sud2, 4) >= CadData(sud1, 2) - SakuzuGosa _
                            And CadData(sud2, 4) <= CadData(sud1, 2) + SakuzuGosa Then
                            lowerFound = 1
                        ElseIf CadData(sud2, 8) = 1 _
                            And CadData(sud2, 0) = 6 _
                            And CadData(sud2, 1) >= CadData(sud1, 1) - SakuzuGosa _
                            And CadData(sud2, 1) <= CadData(sud1, 1) + SakuzuGosa _
                            And CadData(sud2, 2) >= CadData(sud1, 2) - SakuzuGosa _
                            And CadData(sud2, 2) <= CadData(sud1, 2) + SakuzuGosa Then
                            lowerFound = 1
                        End If

                        ' Band-2 rows get the same three tests, which set upperFound.
                        If CadData(sud2, 8) = 2 _
                                  And (CadData(sud2, 0) = 4 Or CadData(sud2, 0) = 41) _
                                  And CadData(sud2, 1) >= CadData(sud1, 1) - SakuzuGosa _
                                  And CadData(sud2, 1) <= CadData(sud1, 1) + SakuzuGosa _
                                  And CadData(sud2, 2) >= CadData(sud1, 2) - SakuzuGosa _
                                  And CadData(sud2, 2) <= CadData(sud1, 2) + SakuzuGosa Then
                            upperFound = 1
                        ElseIf CadData(sud2, 8) = 2 _
                            And (CadData(sud2, 0) = 4 Or CadData(sud2, 0) = 41) _
                            And CadData(sud2, 3) >= CadData(sud1, 1) - SakuzuGosa _
                            And CadData(sud2, 3) <= CadData(sud1, 1) + SakuzuGosa _
                            And CadData(sud2, 4) >= CadData(sud1, 2) - SakuzuGosa _
                            And CadData(sud2, 4) <= CadData(sud1, 2) + SakuzuGosa Then
                            upperFound = 1
                        ElseIf CadData(sud2, 8) = 2 _
                            And CadData(sud2, 0) = 6 _
                            And CadData(sud2, 1) >= CadData(sud1, 1) - SakuzuGosa _
                            And CadData(sud2, 1) <= CadData(sud1, 1) + SakuzuGosa _
                            And CadData(sud2, 2) >= CadData(sud1, 2) - SakuzuGosa _
                            And CadData(sud2, 2) <= CadData(sud1, 2) + SakuzuGosa Then
                            upperFound = 1
                        End If


                    Next


                    ' Type-8 bars are filled red for colour printing and black otherwise.
                    fillBrush.Dispose()
                    If Checkカラー印刷.Checked Then
                        fillBrush = New SolidBrush(Color.Red)
                    Else
                        fillBrush = New SolidBrush(Color.Black)
                    End If

                    ' A bar is drawn only when Kaidate is 1 and at least one band meets this
                    ' point, and its height depends on which bands meet. When both do, it runs
                    ' from 500 to 6000.
                    If Kaidate = 1 And lowerFound = 1 And upperFound = 1 Then
                        SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                        SutenArea.Y = 500
                        SutenArea.Width = 100
                        SutenArea.Height = 5500
                        g.FillRectangle(fillBrush, SutenArea)
                    ElseIf Kaidate = 1 And lowerFound = 0 And upperFound = 1 Then
                        ' When only the upper band meets, the bar runs from 3000 to 6000, starting
                        ' 300 below the upper band's 3300 edge.
                        SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                        SutenArea.Y = 3000
                        SutenArea.Width = 100
                        SutenArea.Height = 3000
                        g.FillRectangle(fillBrush, SutenArea)

                    ElseIf Kaidate = 1 And lowerFound = 1 And upperFound = 0 Then
                        ' When only the lower band meets, the bar runs from 500 to 3300, up to the
                        ' upper band's bottom edge.
                        SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                        SutenArea.Y = 500
                        SutenArea.Width = 100
                        SutenArea.Height = 2800
                        g.FillRectangle(fillBrush, SutenArea)
                    End If

                End If

            Next
            ' Third pass: type-9 rows whose start point lies on the reference line are drawn as
            ' solid bars.
            For sud1 = 1 To LineCount
                ' The brush is disposed and rebuilt on every row, whether or not that row is
                ' drawn. The colour is RGB(51, 0, 204) for colour printing and mid grey (128, 128,
                ' 128) otherwise.
                fillBrush.Dispose()
                If Checkカラー印刷.Checked Then
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                Else
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128)))
                End If

                ' A band-1 bar has the same position and size as a lower post outline, but it is
                ' filled.
                If CadData(sud1, 0) = 9 And CadData(sud1, 8) = 1 And CadData(sud1, 1) >= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa And CadData(sud1, 1) <= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                    SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                    SutenArea.Y = 500
                    SutenArea.Width = 100
                    SutenArea.Height = 2500
                    g.FillRectangle(fillBrush, SutenArea)
                ElseIf CadData(sud1, 0) = 9 And CadData(sud1, 8) = 2 And CadData(sud1, 1) >= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) - SakuzuGosa And CadData(sud1, 1) <= ((CadData(sud1, 2) - NanameSinData(NTori, 2)) * Kabeatu) + NanameSinData(NTori, 1) + SakuzuGosa Then
                    ' A band-2 bar has the same position and size as an upper post outline.
                    SutenArea.X = Int(Val(CadData(sud1, 2)) - 50)
                    SutenArea.Y = 3300
                    SutenArea.Width = 100
                    SutenArea.Height = 2700
                    g.FillRectangle(fillBrush, SutenArea)
                End If
            Next
        End If

        ' These run whether or not the reference line was processed. Each variable holds the last
        ' object assigned to it, because earlier objects were disposed when they were replaced.
        fillBrush.Dispose()
        myPen.Dispose()
        hb1.Dispose()
        myFont.Dispose()
        drawFormat.Dispose()

    End Sub

End Class
End Namespace
