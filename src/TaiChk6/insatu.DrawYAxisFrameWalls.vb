Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Draws an elevation of the members that lie on each selected axis. A member is matched when
    ''' its x coordinates (CadData columns 1 and 3) fall on the axis value SinData(i, 1). Its y
    ''' coordinates (columns 2 and 4) become horizontal positions, and its floor number (column 8)
    ''' picks a vertical band. Three passes run in order: walls with posts, fill, labels and
    ''' bracing; then column bars; then type 9 fills. At the end the method reverses the page scale
    ''' and origin shift it found on g.
    ''' </summary>
    Private Sub DrawYAxisFrameWalls(ByVal g As System.Drawing.Graphics)
        ' Each place that needs a new colour or width disposes the current pen or brush and then
        ' creates a replacement. Only the instances still held in cpen and br at the end are
        ' disposed in the clean-up below.
        Dim cpen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim br As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim hatch As New Drawing.Drawing2D.HatchBrush(Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
        ' 800 is measured in the same drawing units as the band heights, so a label is roughly a
        ' third of a 2500-tall floor band.
        Dim fontSize As Single = 800
        ' The font is drawn through the page transform, so label size scales together with the
        ' wall coordinates.
        Dim printFont As New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim pts(2) As System.Drawing.Point
        pts(0) = New Point(-3000, -3000)
        pts(1) = New Point(-1000, -3000)
        pts(2) = New Point(-2500, -500)
        Dim ptn() As Point = pts
        ' A default StringFormat, used only to measure labels before they are centred.
        Dim sf As New StringFormat
        ' Elements 1 to 4 hold x1, y1, x2, y2 of the bracing line being drawn. Element 0 is never
        ' written.
        Dim s As Single() = New Single(4) {}
        Dim tanurtn As String = ""
        ' i walks the axis rows, j the line records, and k the inner scan for walls that meet a
        ' column. lCnt, mCnt and kCnt are 0/1 flags for floors 1, 2 and 3.
        Dim i, j, k, lCnt, mCnt, kCnt As Integer

        ' From here on, a statement that raises a runtime error is skipped and the next one runs.
        ' An index outside the arrays or a value that fails to convert leaves out only that
        ' drawing step instead of ending the page.
        On Error Resume Next
        ' Axis rows are read from index 1, and nothing is drawn when SinCount is below 1. Each
        ' axis is tested on its own, so a line that lies within tolerance of two matching axes is
        ' drawn once for each.
        For i = 1 To SharedState.SinCount
            ' All three passes share this filter. When AxisDisplay is not 2, the page draws no
            ' members and only resets the transform.
            If SharedState.AxisDisplay = 2 And SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 9) = SharedState.XTori Then
                ' Every line record is visited once per matching axis, so the work grows as
                ' SinCount times LineCount.
                For j = 1 To SharedState.LineCount
                    ' Wall-like types 4, 41 and 6 are handled here, type 8 in the second pass and
                    ' type 9 in the third.
                    If SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41 Or SharedState.CadData(j, 0) = 6 Then
                        ' Only a type 4 line with both x ends within SakuzuGosa of the axis counts
                        ' as a wall along it and gets posts, fill, label and bracing. Example:
                        ' axis at 3640 with SakuzuGosa 10 accepts x from 3630 to 3650 inclusive.
                        If SharedState.CadData(j, 0) = 4 And
                            SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa And
                            SharedState.CadData(j, 3) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then

                            ' The earlier pen is released before the variable is replaced. Each
                            ' matching line gets a fresh 30-wide outline pen in the colour chosen
                            ' by the colour-print checkbox.
                            cpen.Dispose()
                            If Checkカラー印刷.Checked Then
                                cpen = New Pen(Brushes.Blue)
                            Else
                                cpen = New Pen(Brushes.Black)
                            End If
                            ' Outline width in drawing units, half of the 100-wide post drawn with
                            ' it.
                            cpen.Width = 30
                            ' One rectangle value is reused for both posts, so only its X changes
                            ' between the two DrawRectangle calls.
                            Dim p1 As New Rectangle

                            ' CadData(j, 8) selects the floor band in drawing units: floor 1 is y
                            ' 500 to 3000, floor 2 is 3300 to 6000, floor 3 is 6300 to 9000. Each
                            ' post is 100 wide and centred on the wall's start or end position.
                            If SharedState.CadData(j, 8) = 1 Then
                                ' Val reads the start position as a number and Int rounds down.
                                ' Example: 1000 gives X 950, so the post spans 950 to 1050. Text
                                ' with no leading number reads as 0 and puts the post at -50.
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 500
                                p1.Width = 100
                                p1.Height = 2500
                                g.DrawRectangle(cpen, p1)
                                ' The second post uses the end position, column 4, with the same
                                ' 50 offset. When start and end are equal, both posts land on the
                                ' same spot.
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 500
                                p1.Width = 100
                                p1.Height = 2500
                                g.DrawRectangle(cpen, p1)
                                ' The band and post positions are kept in these fields, and
                                ' _previewIndex holds j. The fill, label and bracing code below
                                ' reads only these, not j.
                                _feedName = Val(SharedState.CadData(j, 2))
                                ' These four fields carry the post positions and band limits of
                                ' the current wall to the fill, label and bracing steps. They are
                                ' overwritten for every matching wall.
                                _paperName = Val(SharedState.CadData(j, 4))
                                _listItems = 500
                                _printerName = 3000
                                _previewIndex = j
                                ' Length is truncated toward zero. Example: (1000, 0) to (1000,
                                ' 910) gives 910.
                                SharedState.SumSyahen = Fix(Math.Sqrt(((SharedState.CadData(j, 3) - SharedState.CadData(j, 1)) ^ 2) + ((SharedState.CadData(j, 4) - SharedState.CadData(j, 2)) ^ 2)))
                                ' Short walls keep their two posts but get no fill, label or
                                ' bracing. The limit is below 599 when Miman900Chk is set and
                                ' below 899 otherwise, so a 600-long wall is skipped only in the
                                ' second case. With DFRenkabe set, a short wall is skipped only
                                ' when CadData(j, 33) is 5.
                                If SharedState.Miman900Chk Then
                                    ' With Miman900Chk set, a wall of length 598 or less counts as
                                    ' short, because the length is already a whole number after
                                    ' Fix. Example: a length of 598.9 becomes 598 and is short;
                                    ' 599 is not.
                                    If SharedState.SumSyahen < (599) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                Else
                                    ' Without Miman900Chk the short limit is 898 or less. Example:
                                    ' a 900-long wall passes on to the fill; an 898-long one stops
                                    ' after its posts unless DFRenkabe keeps it.
                                    If SharedState.SumSyahen < (899) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                End If
                            ElseIf SharedState.CadData(j, 8) = 2 Then
                                ' Floor 2 band: 2700 tall starting at 3300, ending at 6000. This
                                ' leaves a 300 gap above floor 1's band, which ends at 3000.
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 3300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 3300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                                ' The same field hand-off as floor 1, with band limits 3300 and
                                ' 6000.
                                _feedName = Val(SharedState.CadData(j, 2))
                                _paperName = Val(SharedState.CadData(j, 4))
                                _listItems = 3300
                                _printerName = 6000
                                _previewIndex = j
                                ' Same truncated length as floor 1. The floor number does not
                                ' change the length or the short-wall limits.
                                SharedState.SumSyahen = Fix(Math.Sqrt(((SharedState.CadData(j, 3) - SharedState.CadData(j, 1)) ^ 2) + ((SharedState.CadData(j, 4) - SharedState.CadData(j, 2)) ^ 2)))
                                If SharedState.Miman900Chk Then
                                    If SharedState.SumSyahen < (599) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < (899) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                End If
                            ElseIf SharedState.CadData(j, 8) = 3 Then
                                ' Floor 3 band: 6300 to 9000, again with a 300 gap above floor 2.
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 6300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 6300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                                ' Band limits 6300 and 9000 for the fill and the labels.
                                _feedName = Val(SharedState.CadData(j, 2))
                                _paperName = Val(SharedState.CadData(j, 4))
                                _listItems = 6300
                                _printerName = 9000
                                _previewIndex = j
                                SharedState.SumSyahen = Fix(Math.Sqrt(((SharedState.CadData(j, 3) - SharedState.CadData(j, 1)) ^ 2) + ((SharedState.CadData(j, 4) - SharedState.CadData(j, 2)) ^ 2)))
                                If SharedState.Miman900Chk Then
                                    If SharedState.SumSyahen < (599) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < (899) Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(j, 33)) = 5 Then
                                                GoTo bbb
                                            End If
                                        Else
                                            GoTo bbb
                                        End If
                                    End If
                                End If
                            End If
                            ' A positive CadData(j, 20) skips the fill and labels whatever the
                            ' length; the posts stay.
                            If SharedState.CadData(j, 20) > 0 Then
                                ' Also reached when column 8 is not 1, 2 or 3. In that case no
                                ' posts were drawn and the fields still hold the previous wall's
                                ' values, but this test and the one below still run before any
                                ' fill.
                                GoTo bbb
                            End If
                            cpen.Width = 50
                            ' A zero in column 10 leaves the wall as two posts only.
                            If SharedState.CadData(_previewIndex, 10) = 0 Then

                            Else
                                ' The grey brush replaces the current br. The same brush object is
                                ' later switched to black for the labels, so the fill must be
                                ' drawn before the colour change.
                                br.Dispose()
                                br = New SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208)))
                                ' The fill lies 50 inside each post and each band edge. Example:
                                ' floor 1, posts at 1000 and 1910, gives x 1050, width 810, y 550,
                                ' height 2400.
                                If _feedName > _paperName Then
                                    ' This makes _feedName the smaller position. A wall drawn from
                                    ' 1910 back to 1000 then fills the same area as one drawn from
                                    ' 1000 to 1910, and the label midpoint, which uses the sum, is
                                    ' unaffected.
                                    Dim swapY As Double = _feedName
                                    _feedName = _paperName
                                    _paperName = swapY
                                End If
                                p1.X = Int(_feedName + 50)
                                p1.Y = Int(_listItems + 50)
                                ' When the posts are at least 100 apart, this is the distance
                                ' between them minus 100. Example: 1000 and 1910 give |1050 -
                                ' 1860| = 810.
                                p1.Width = Int(Math.Abs((_feedName + 50) - (_paperName - 50)))
                                ' Band height minus 100. Floor 1 gives |550 - 2950| = 2400; floors
                                ' 2 and 3 give 2600.
                                p1.Height = Int(Math.Abs((_listItems + 50) - (_printerName - 50)))
                                g.FillRectangle(br, p1)
                                ' Flips y for the text only; the drawing transform has y pointing
                                ' the other way, so text drawn without this flip would come out
                                ' mirrored. Every flip here is undone by a second
                                ' ScaleTransform(1, -1), and the pairs must stay balanced or the
                                ' rest of the page draws upside down.
                                g.ScaleTransform(1, -1)
                                ' br now draws text. The grey fill is already on the page, so
                                ' changing the colour of the same brush does not alter it.
                                br.Color = Color.Black
                                ' Column 9 values 1 to 40 pick the type label.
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
                                ' The wall value from column 65 is appended using the format
                                ' string Messages.idb.
                                _currentText = _currentText & Format(SharedState.CadData(_previewIndex, 65), Messages.idb)
                                ' The layout width of 2000 wraps longer labels, and the measured
                                ' size is used for centring.
                                Dim SizeOFSizeF As SizeF = g.MeasureString(_currentText, printFont, 2000, sf)
                                ' Horizontal centring: the midpoint of the two posts minus half
                                ' the measured width. Example: posts 1000 and 1910 with a 600-wide
                                ' label give px = 1455 - 300 = 1155.
                                Dim px As Single = ((_feedName + _paperName) / 2) - (SizeOFSizeF.Width / 2)
                                ' Because y is flipped, the band midpoint is negated. Example:
                                ' floor 1 wall from 1000 to 1910 gives px = 1455 - w/2 and py =
                                ' -1750 - h/2, which centres the label in the band.
                                Dim py As Single = ((-(_listItems + _printerName) / 2) - (SizeOFSizeF.Height / 2))
                                ' Drawn in the flipped space, so py is already negated. The text's
                                ' top edge sits half its height above the band's middle.
                                g.DrawString(_currentText, printFont, br, px, py)
                                ' Undoes the text flip before the bracing lines, whose coordinates
                                ' use the same y direction as the posts.
                                g.ScaleTransform(1, -1)
                                ' The bracing is always black, even when colour printing is on.
                                cpen.Color = Color.Black
                                ' Thin 10-wide lines, so the bracing stays distinct from the
                                ' 30-wide post outlines.
                                cpen.Width = 10
                                ' Column 13 picks the bracing. 0 draws nothing and leaves no
                                ' second label. 1, 4 and 7 draw the diagonal from (left+50, band
                                ' start) to (right-50, band end). 2, 5 and 8 draw the opposite
                                ' diagonal, and 3, 6 and 9 draw both. The label is ivl for 1 to 3,
                                ' ivm for 4 to 6 and ivn for 7 to 9.
                                Select Case SharedState.CadData(_previewIndex, 13)
                                    ' Leaving here is balanced, because the text flip was undone
                                    ' just above, so the page carries no extra ScaleTransform. A
                                    ' value outside 0 to 9 draws no line and keeps _currentText as
                                    ' the type label, which is then drawn a second time below.
                                    Case 0
                                        GoTo bbb
                                    Case 1
                                        ' Unlike the fill, the diagonal's ends are inset 50 only
                                        ' in x and reach the band edges in y. Example: floor 1
                                        ' posts 1000 and 1910 give a line from (1050, 500) to
                                        ' (1860, 3000).
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivl
                                    ' The opposite diagonal swaps the y ends. The same example
                                    ' gives (1050, 3000) to (1860, 500).
                                    Case 2
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivl
                                    ' Both diagonals are drawn, forming a cross that meets at the
                                    ' fill's centre.
                                    Case 3
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivl
                                    ' Cases 4 to 6 repeat the geometry of 1 to 3 and change only
                                    ' the label text.
                                    Case 4
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivm
                                    Case 5
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivm
                                    Case 6
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivm
                                    ' Cases 7 to 9 repeat the geometry again with the third label
                                    ' text.
                                    Case 7
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivn
                                    Case 8
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivn
                                    Case 9
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_listItems)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_printerName)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        s(1) = Int(_feedName + 50)
                                        s(2) = Int(_printerName)
                                        s(3) = Int(_paperName - 50)
                                        s(4) = Int(_listItems)
                                        g.DrawLine(cpen, s(1), s(2), s(3), s(4))
                                        _currentText = Messages.ivn
                                End Select
                                ' A second flip for the bracing label, undone just after it is
                                ' drawn.
                                g.ScaleTransform(1, -1)
                                ' The bracing label is measured on its own, because its width
                                ' differs from the type label's.
                                SizeOFSizeF = g.MeasureString(_currentText, printFont, 2000, sf)
                                px = ((_feedName + _paperName) / 2) - (SizeOFSizeF.Width / 2)
                                ' Uses + h/2 where the first label used - h/2, so this line starts
                                ' where the type label ends and the two stack without overlapping.
                                py = (-(_listItems + _printerName) / 2) + (SizeOFSizeF.Height / 2)
                                ' Horizontally centred on the same midpoint as the type label,
                                ' with its top at the band's middle.
                                g.DrawString(_currentText, printFont, br, px, py)
                                ' Restores the y direction; the page must leave this block with no
                                ' extra flip.
                                g.ScaleTransform(1, -1)
                            End If
                        ElseIf (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41 Or SharedState.CadData(j, 0) = 6) And
                            SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then

                            ' Reached by a type 4, 41 or 6 line whose start x is on the axis but
                            ' which did not match above. This covers a line crossing the axis, and
                            ' also a type 41 or 6 line lying along it. Only one post, at the start
                            ' position CadData(j, 2), is drawn.
                            cpen.Dispose()
                            If Checkカラー印刷.Checked Then
                                cpen = New Pen(Brushes.Blue)
                            Else
                                cpen = New Pen(Brushes.Black)
                            End If
                            cpen.Width = 30
                            Dim p1 As New Rectangle
                            ' Column 8 values other than 1, 2 or 3 draw nothing in this branch.
                            If SharedState.CadData(j, 8) = 1 Then
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 500
                                p1.Width = 100
                                p1.Height = 2500
                                g.DrawRectangle(cpen, p1)
                            ElseIf SharedState.CadData(j, 8) = 2 Then
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 3300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                            ElseIf SharedState.CadData(j, 8) = 3 Then
                                p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                                p1.Y = 6300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                            End If
                        ElseIf (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41) And
                            SharedState.CadData(j, 3) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then

                            ' Handles lines whose end x alone is on the axis. Only types 4 and 41
                            ' qualify, so a type 6 line never gets a post at its end.
                            cpen.Dispose()
                            If Checkカラー印刷.Checked Then
                                cpen = New Pen(Brushes.Blue)
                            Else
                                cpen = New Pen(Brushes.Black)
                            End If
                            cpen.Width = 30
                            Dim p1 As New Rectangle
                            If SharedState.CadData(j, 8) = 1 Then
                                ' The post is centred on the end position, column 4, rather than
                                ' the start.
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 500
                                p1.Width = 100
                                p1.Height = 2500
                                g.DrawRectangle(cpen, p1)
                            ElseIf SharedState.CadData(j, 8) = 2 Then
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 3300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                            ElseIf SharedState.CadData(j, 8) = 3 Then
                                p1.X = Int(Val(SharedState.CadData(j, 4)) - 50)
                                p1.Y = 6300
                                p1.Width = 100
                                p1.Height = 2700
                                g.DrawRectangle(cpen, p1)
                            End If
                        End If
' Every skip lands here, keeping whatever was already drawn for line j.
bbb:
                    End If
                Next
            End If
        Next
        cpen.Width = 30
        ' Second pass over the same axes and the same filter. It runs only after every wall of the
        ' first pass is drawn, so the solid bars cover the wall outlines they overlap.
        For i = 1 To SharedState.SinCount
            If SharedState.AxisDisplay = 2 And SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 9) = SharedState.XTori Then
                ' Each type 8 line is handled on its own, including its own inner scan of all
                ' lines. The pass therefore costs LineCount squared per matching axis.
                For j = 1 To SharedState.LineCount
                    ' Type 8 lines whose start x is on the axis are the columns. The scan below
                    ' checks which floors have a wall meeting the column's point.
                    If SharedState.CadData(j, 0) = 8 And SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then
                        ' The flags are reset for each column, so a wall found for one column does
                        ' not carry over to the next.
                        lCnt = 0
                        mCnt = 0
                        kCnt = 0
                        ' A wall matches when one of its endpoints lies within SakuzuGosa of
                        ' (CadData(j, 1), CadData(j, 2)) in both coordinates. Types 4 and 41 match
                        ' at either end, type 6 only at its start. The flags are set to 1 rather
                        ' than counted, so several walls at one point still give 1.
                        For k = 1 To SharedState.LineCount
                            ' Example with SakuzuGosa 10 and a column at (3640, 2730): a floor 1
                            ' type 4 line starting at (3645, 2725) sets lCnt. A line that only
                            ' passes through the point without ending there does not.
                            If SharedState.CadData(k, 8) = 1 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                ' The second branch runs only when the start did not match, so a
                                ' line with both ends near the point still sets the flag once.
                                lCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 1 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 3) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 3) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 4) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 4) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                lCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 1 And SharedState.CadData(k, 0) = 6 And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                lCnt = 1
                            End If

                            ' A separate If chain, because a record can only belong to the floor
                            ' named in its column 8. Each k can set at most one of the three
                            ' flags.
                            If SharedState.CadData(k, 8) = 2 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                mCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 2 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 3) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 3) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 4) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 4) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                mCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 2 And SharedState.CadData(k, 0) = 6 And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                mCnt = 1
                            End If

                            ' Floor 3 walls are scanned even when Kaidate is 1, but only the
                            ' Kaidate 2 branches below read kCnt.
                            If SharedState.CadData(k, 8) = 3 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                kCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 3 And (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And
                                    SharedState.CadData(k, 3) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 3) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 4) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 4) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                kCnt = 1
                            ElseIf SharedState.CadData(k, 8) = 3 And SharedState.CadData(k, 0) = 6 And
                                    SharedState.CadData(k, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And
                                    SharedState.CadData(k, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                kCnt = 1
                            End If
                        Next
                        ' The bar spans every floor that has a wall at the column, and it bridges
                        ' the 300 gap between bands. With Kaidate 1, floors 1 and 2 give 500 to
                        ' 6000, floor 2 alone gives 3000 to 6000, and floor 1 alone gives 500 to
                        ' 3300.
                        If SharedState.Kaidate = 1 And lCnt = 1 And mCnt = 1 Then
                            ' Solid bars are filled rather than outlined, in red for colour
                            ' printing and black otherwise.
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            ' Centred on the column's start position, column 2, the same axis used
                            ' to place wall posts.
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            ' 5500 tall from 500 reaches 6000, the top of the floor 2 band, and
                            ' covers the 300 gap between the bands.
                            p1.Height = 5500
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 1 And lCnt = 0 And mCnt = 1 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            ' Starting at 3000 rather than 3300 extends the bar down across the
                            ' gap to the top of floor 1's band.
                            p1.Y = 3000
                            p1.Width = 100
                            p1.Height = 3000
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 1 And lCnt = 1 And mCnt = 0 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            ' This branch subtracts 50 from the stored value directly, without
                            ' Val, so it depends on that value converting to a number on its own.
                            p1.X = Int(SharedState.CadData(j, 2) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            ' 2800 tall from 500 ends at 3300, the bottom of floor 2's band.
                            p1.Height = 2800
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 1 And mCnt = 1 And kCnt = 1 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            p1.Height = 8500
                            ' 500 to 9000, the full height of all three bands.
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 0 And mCnt = 1 And kCnt = 1 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            ' Floors 2 and 3: 3000 to 9000, bridging the gap below floor 2.
                            p1.Y = 3000
                            p1.Width = 100
                            p1.Height = 6000
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 1 And mCnt = 1 And kCnt = 0 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            ' Floors 1 and 2 without 3: 500 to 6000, the same as the Kaidate 1
                            ' case.
                            p1.Height = 5500
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 1 And mCnt = 0 And kCnt = 1 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            ' Floors 1 and 3 give two separate bars, 500 to 3300 and 6000 to 9000.
                            ' Floor 2's band between them stays clear.
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            p1.Height = 2800
                            g.FillRectangle(br, p1)
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 6000
                            p1.Width = 100
                            p1.Height = 3000
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 1 And mCnt = 0 And kCnt = 0 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            ' Floor 1 alone: 500 to 3300, reaching across the gap to floor 2's
                            ' band.
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            p1.Y = 500
                            p1.Width = 100
                            p1.Height = 2800
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 0 And mCnt = 1 And kCnt = 0 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            ' Floor 2 alone: 3000 to 6000, the same span as in the Kaidate 1 case.
                            p1.Y = 3000
                            p1.Width = 100
                            p1.Height = 3000
                            g.FillRectangle(br, p1)
                        ElseIf SharedState.Kaidate = 2 And lCnt = 0 And mCnt = 0 And kCnt = 1 Then
                            br.Dispose()
                            If Checkカラー印刷.Checked Then
                                br = New SolidBrush(Color.Red)
                            Else
                                br = New SolidBrush(Color.Black)
                            End If
                            Dim p1 As Rectangle
                            p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                            ' Floor 3 alone: 6000 to 9000, starting in the gap below its band.
                            p1.Y = 6000
                            p1.Width = 100
                            p1.Height = 3000
                            g.FillRectangle(br, p1)
                        End If

                    End If
                Next
            End If
        Next
        ' Type 9 members are filled last, per floor band, so they paint over walls and column bars
        ' at the same position.
        cpen.Width = 30
        ' Third pass. Type 9 records are filled after everything else, so they paint over walls
        ' and bars at the same spot.
        For i = 1 To SharedState.SinCount
            If SharedState.AxisDisplay = 2 And SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 9) = SharedState.XTori Then
                For j = 1 To SharedState.LineCount
                    ' Only the start x is tested against the axis, and the fill is centred on the
                    ' start position, so a type 9 record's end coordinates have no effect here.
                    If SharedState.CadData(j, 0) = 9 And SharedState.CadData(j, 8) = 1 And SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then
                        br.Dispose()
                        If Checkカラー印刷.Checked Then
                            ' The blue fill is used for colour printing and mid-grey otherwise.
                            ' Both differ from the red or black column bars that these fills may
                            ' cover.
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                        Else
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128)))
                        End If
                        Dim p1 As Rectangle
                        ' The fill covers the full floor band, 100 wide and centred on the start
                        ' position, with no inset.
                        p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                        p1.Y = 500
                        p1.Width = 100
                        p1.Height = 2500
                        g.FillRectangle(br, p1)
                    ElseIf SharedState.CadData(j, 0) = 9 And SharedState.CadData(j, 8) = 2 And SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then
                        br.Dispose()
                        If Checkカラー印刷.Checked Then
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                        Else
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128)))
                        End If
                        Dim p1 As Rectangle
                        p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                        p1.Y = 3300
                        p1.Width = 100
                        p1.Height = 2700
                        g.FillRectangle(br, p1)
                    ElseIf SharedState.CadData(j, 0) = 9 And SharedState.CadData(j, 8) = 3 And SharedState.CadData(j, 1) >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then
                        br.Dispose()
                        If Checkカラー印刷.Checked Then
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                        Else
                            br = New SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128)))
                        End If
                        Dim p1 As Rectangle
                        p1.X = Int(Val(SharedState.CadData(j, 2)) - 50)
                        p1.Y = 6300
                        p1.Width = 100
                        p1.Height = 2700
                        g.FillRectangle(br, p1)
                    End If
                Next
            End If
        Next
        ' Only the pen and brush currently held are disposed here. Each earlier replacement was
        ' released at the point it was replaced.
        cpen.Dispose()
        br.Dispose()
        hatch.Dispose()
        printFont.Dispose()
        sf.Dispose()
        ' Undoes the page scale, including its y flip, so that later sections of the printout draw
        ' in unscaled units.
        g.ScaleTransform(1 / _scale, -1 / _scale)
        ' Moves the origin back by half of _canvasWidth and by a top margin plus PTop. The margin
        ' is 50 or 185 when _cachedFeedSetting is 1, depending on ResetMarker, and 85 otherwise.
        ' These values must mirror the offset applied before this page was drawn, or the next
        ' section starts shifted.
        If _cachedFeedSetting = 1 Then
            ' ResetMarker picks between the two margins only when _cachedFeedSetting is 1. Other
            ' values of _cachedFeedSetting always use 85.
            If ResetMarker = 1 Then
                g.TranslateTransform(-_canvasWidth / 2, -50 - SharedState.PTop)
            Else
                g.TranslateTransform(-_canvasWidth / 2, -185 - SharedState.PTop)

            End If
        Else
            g.TranslateTransform(-_canvasWidth / 2, -85 - SharedState.PTop)
        End If
        ' Blocks the UI thread for 100 ms, then processes queued window messages. Other event
        ' handlers of the form can run inside DoEvents before this method returns.
        Threading.Thread.Sleep(100)
        ' Both calls run once per page, after all drawing and transform resets are done, so any
        ' handler that runs inside DoEvents sees g in its restored state.
        Application.DoEvents()
    End Sub
End Class
End Namespace
