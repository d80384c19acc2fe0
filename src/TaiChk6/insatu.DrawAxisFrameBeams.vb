Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works entirely through SharedState arrays and form controls; the only input is g, which
    ''' receives every rectangle and label. The boxes use fixed rows: Y 400 and 3000 for level 1,
    ''' 6000 for level 2, 9000 for level 3.
    ''' </summary>
    Private Sub DrawAxisFrameBeams(ByVal g As System.Drawing.Graphics)

        Dim values(4) As Single
        Dim printFont As Font
        Dim i, j As Integer
        Dim fontSize As Single
        Dim brush As SolidBrush
        ' This first black pen is disposed and replaced with a new pen before any box is drawn, so
        ' its dash style and width never reach the output.
        Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        fontSize = 9

        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim Pt(2) As Point
        Pt(0) = New Point(-3000, -3000)
        Pt(1) = New Point(-1000, -3000)
        Pt(2) = New Point(-2500, -500)

        Dim points() As Point = Pt

        Dim STR As String = ""
        Dim NX, NY As Single
        Dim M As New StringFormat


        Dim Sura As Rectangle

        ' Must run before the level sections, because their fallback boxes read the XWidth1..3 and
        ' YWidth1..3 pairs it fills.
        SharedState.WidthSantei()

        'メモリの確保

        pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        pen.Width = 20

        '線幅の設定
        SharedState.LLength = 0
        ' AxisDisplay 1 draws the beams along the grid line whose SinData(j,0)=2 and whose number
        ' equals YTori, spanning the X coordinates. AxisDisplay 2 mirrors this with type-1 grid
        ' lines, XTori, and the Y coordinates. Any other value draws no level-1 box.
        If SharedState.AxisDisplay = 1 Then
            For j = 1 To SharedState.SinCount '幅取ってないか

                ' Only the first grid line in SinData order that has at least one matching beam is
                ' used; the GoTo after the inner loop skips any later grid lines.
                If SharedState.SinData(j, 0) = 2 And SharedState.SinData(j, 9) = SharedState.YTori Then
                    For i = 1 To SharedState.LineCount
                        ' Column 8 selects the level (1 here, 2 and 3 below). Both Y ends must lie
                        ' within SakuzuGosa of the grid line's Y. For example, with the grid line
                        ' at 6000 and SakuzuGosa 10, a beam with ends at 5995 and 6008 matches,
                        ' but one with ends at 5995 and 6020 does not.
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 1 And _
                        (SharedState.CadData(i, 2) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 4) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            ' The pen is rebuilt for every matched beam, so the colour option is
                            ' read each time. The old pen is disposed first so that only the
                            ' current pen is left for the final Dispose.
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            ' The band is widened by 50 on each side of the line. For ends at 1000
                            ' and 4000, stored in either order, X = 950 and Width = 3000 + 100 =
                            ' 3100, so the box covers 950 to 4050.
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3))) - 50)
                            ' Level 1 gets two boxes per beam, a thin one at Y 400 (height 100)
                            ' and a taller one at Y 3000 (height 300), with the same X span.
                            Sura.Y = 400
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))) + 100)
                            Sura.Height = 100
                            g.DrawRectangle(pen, Sura)
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3))) - 50)
                            Sura.Y = 3000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)

                            ' Setting LLength marks this level as satisfied, so the fallback width
                            ' box below is skipped.
                            SharedState.LLength = 1
                        End If
                    Next i
                    If SharedState.LLength = 1 Then GoTo lll0
                End If
            Next j
            ' This branch is reached only when no grid line produced a matching beam. The box is
            ' drawn only if the two precomputed ends differ; equal ends (for example, both 0) draw
            ' nothing.
            If SharedState.XWidth1(0) <> SharedState.XWidth1(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.XWidth1(0) - 50)
                Sura.Y = 400
                ' The width is the distance from 50 before element 0 to 50 past element 1. With
                ' XWidth1 = (2000, 5000), X = 1950 and Width = |1950 − 5050| = 3100. X is always
                ' taken from element 0.
                Sura.Width = Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50)))
                Sura.Height = 100
                g.DrawRectangle(pen, Sura)
                Sura.X = Int(SharedState.XWidth1(0) - 50)
                Sura.Y = 3000
                Sura.Width = Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        ElseIf SharedState.AxisDisplay = 2 Then
            For j = 1 To SharedState.SinCount '幅取ってないか
                If SharedState.SinData(j, 0) = 1 And SharedState.SinData(j, 9) = SharedState.XTori Then
                    For i = 1 To SharedState.LineCount
                        ' Same test as level 1 with the axes swapped: both X ends (columns 1 and
                        ' 3) must lie within SakuzuGosa of the grid line's X, and the box spans
                        ' the Y ends (columns 2 and 4).
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 1 And _
                        (SharedState.CadData(i, 1) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 3) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            ' For Y ends at 7000 and 3000, X = 2950 and Width = 4000 + 100 = 4100,
                            ' covering 2950 to 7050.
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4))) - 50)
                            Sura.Y = 400
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))) + 100)
                            Sura.Height = 100
                            g.DrawRectangle(pen, Sura)

                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4))) - 50)
                            Sura.Y = 3000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)
                            SharedState.LLength = 1
                        End If
                    Next i
                    ' Exits only after all CadData lines for this grid line have been drawn, so
                    ' several beams on one grid line each get a box.
                    If SharedState.LLength = 1 Then GoTo lll0
                End If
            Next j
            ' Fallback for AxisDisplay 2, using the same arithmetic as the X case above but with
            ' the YWidth1 pair.
            If SharedState.YWidth1(0) <> SharedState.YWidth1(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.YWidth1(0) - 50)
                Sura.Y = 400
                Sura.Width = Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50)))
                Sura.Height = 100
                g.DrawRectangle(pen, Sura)
                Sura.X = Int(SharedState.YWidth1(0) - 50)
                Sura.Y = 3000
                Sura.Width = Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        End If
' Both level-1 paths, found or fallback, join here.
lll0:
        ' These flags are cleared on every call and set to 1 only when level 2 finds a real beam.
        ' They stay 0 when level 2 uses its fallback or is skipped because Kaidate is 0.
        SharedState.HariXWidth2 = 0
        SharedState.HariYWidth2 = 0
        ' Must be reset here, because level 1 may have left it at 1, which would make level 2 jump
        ' past its own search.
        SharedState.LLength = 0
        ' With Kaidate 0, both level 2 and level 3 are skipped and control goes straight to the
        ' labels.
        If SharedState.Kaidate = 0 Then GoTo oo
        If SharedState.AxisDisplay = 1 Then
            For j = 1 To SharedState.SinCount '幅取ってないか
                If SharedState.SinData(j, 0) = 2 And SharedState.SinData(j, 9) = SharedState.YTori Then
                    For i = 1 To SharedState.LineCount
                        ' Level 2 selects CadData rows whose column 8 is 2 and draws a single box
                        ' per beam at Y 6000.
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 2 And _
                        (SharedState.CadData(i, 2) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 4) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            ' Records that the level-2 box in AxisDisplay 1 came from a CadData
                            ' beam and not from XWidth2.
                            SharedState.HariXWidth2 = 1
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3))) - 50)
                            Sura.Y = 6000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)
                            SharedState.LLength = 1
                        End If
                    Next i
                    If SharedState.LLength = 1 Then GoTo lll1
                End If
            Next j
            ' Level-2 fallback, drawn only from XWidth2 and only as the single row at Y 6000.
            If SharedState.XWidth2(0) <> SharedState.XWidth2(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.XWidth2(0) - 50)
                Sura.Y = 6000
                Sura.Width = Int(Math.Abs(SharedState.XWidth2(0) - 50 - (SharedState.XWidth2(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        ElseIf SharedState.AxisDisplay = 2 Then
            For j = 1 To SharedState.SinCount '幅取ってないか
                If SharedState.SinData(j, 0) = 1 And SharedState.SinData(j, 9) = SharedState.XTori Then
                    For i = 1 To SharedState.LineCount
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 2 And _
                        (SharedState.CadData(i, 1) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 3) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            ' Same flag as HariXWidth2, but for AxisDisplay 2.
                            SharedState.HariYWidth2 = 1
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4))) - 50)
                            Sura.Y = 6000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)
                            SharedState.LLength = 1
                        End If
                    Next i
                    If SharedState.LLength = 1 Then GoTo lll1
                End If
            Next j
            If SharedState.YWidth2(0) <> SharedState.YWidth2(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.YWidth2(0) - 50)
                Sura.Y = 6000
                Sura.Width = Int(Math.Abs(SharedState.YWidth2(0) - 50 - (SharedState.YWidth2(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        End If
' Reset again so that a level-2 match does not suppress the level-3 search.
lll1:
        SharedState.LLength = 0
        ' Level 3 is drawn only when Kaidate is neither 0 (already jumped past) nor 1. For
        ' example, Kaidate 2 draws all three levels.
        If SharedState.Kaidate = 1 Then GoTo llll
        If SharedState.AxisDisplay = 1 Then
            For j = 1 To SharedState.SinCount '幅取ってないか
                If SharedState.SinData(j, 0) = 2 And SharedState.SinData(j, 9) = SharedState.YTori Then
                    For i = 1 To SharedState.LineCount
                        ' Level 3 uses CadData rows whose column 8 is 3 and draws its box at Y
                        ' 9000.
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 3 And _
                        (SharedState.CadData(i, 2) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 4) >= SharedState.SinData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.SinData(j, 2) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3))) - 50)
                            Sura.Y = 9000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)
                            SharedState.LLength = 1
                        End If
                    Next i
                    If SharedState.LLength = 1 Then GoTo llll
                End If
            Next j
            ' Level-3 fallback from the XWidth3 pair, using the same ±50 arithmetic as the other
            ' levels.
            If SharedState.XWidth3(0) <> SharedState.XWidth3(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.XWidth3(0) - 50)
                Sura.Y = 9000
                Sura.Width = Int(Math.Abs(SharedState.XWidth3(0) - 50 - (SharedState.XWidth3(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        ElseIf SharedState.AxisDisplay = 2 Then
            For j = 1 To SharedState.SinCount '幅取ってないか 
                If SharedState.SinData(j, 0) = 1 And SharedState.SinData(j, 9) = SharedState.XTori Then
                    For i = 1 To SharedState.LineCount
                        If SharedState.CadData(i, 0) = 7 And SharedState.CadData(i, 8) = 3 And _
                        (SharedState.CadData(i, 1) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) And _
                        (SharedState.CadData(i, 3) >= SharedState.SinData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.SinData(j, 1) + SharedState.SakuzuGosa) Then
                            '幅を取っている
                            pen.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                pen = New Pen(Brushes.Blue)
                            Else
                                pen = New Pen(Brushes.Black)
                            End If
                            pen.Width = 20
                            Sura.X = Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4))) - 50)
                            Sura.Y = 9000
                            Sura.Width = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))) + 100)
                            Sura.Height = 300
                            g.DrawRectangle(pen, Sura)
                            SharedState.LLength = 1
                        End If
                    Next i
                    If SharedState.LLength = 1 Then GoTo llll
                End If
            Next j
            ' Level-3 fallback from the YWidth3 pair for AxisDisplay 2.
            If SharedState.YWidth3(0) <> SharedState.YWidth3(1) Then
                pen.Dispose()
                If Checkカラー印刷.Checked = True Then
                    pen = New Pen(Brushes.Blue)
                Else
                    pen = New Pen(Brushes.Black)
                End If
                pen.Width = 20
                Sura.X = Int(SharedState.YWidth3(0) - 50)
                Sura.Y = 9000
                Sura.Width = Int(Math.Abs(SharedState.YWidth3(0) - 50 - (SharedState.YWidth3(1) + 50)))
                Sura.Height = 300
                g.DrawRectangle(pen, Sura)
            End If
        End If
' Both labels mark the same point, the start of the label pass, reached by every path above.
llll:
oo:

        ' The label font is size 1000 in the world units of g, far larger than the 9-point font
        ' built at the top, which is disposed here before being replaced.
        fontSize = 1000
        printFont.Dispose()

        ' The label face depends on whether the current print font equals Messages.ә; each branch
        ' names a different face from Messages.
        If (SharedState.InsatuFont = Messages.ә) Then
            printFont = New Font(Messages.hqg, fontSize, FontStyle.Regular)
        Else
            printFont = New Font(Messages.idx, fontSize, FontStyle.Regular)
        End If

        ' Negates y for the label pass. The matching call at the end restores the transform, so
        ' the two calls must stay paired, and NY is given in the flipped space.
        g.ScaleTransform(1, -1)

        ' The labels are placed on the grid lines that cross the drawn one: type 1 for AxisDisplay
        ' 1 (positioned by X in column 1) and type 2 for AxisDisplay 2 (positioned by column 2).
        If SharedState.AxisDisplay = 1 Then
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 1 Then
                    '              若い方に目盛り
                    If Checkカラー印刷.Checked = True Then
                        brush.Color = Color.Black
                        ' In colour printing, the brush defaults to black, turns green when column
                        ' 7 is 9, and turns red when it is 2. Monochrome printing is always black.
                        If SharedState.SinData(i, 7) = 9 Then brush.Color = ColorTranslator.FromOle(RGB(0, 125, 0))
                        If SharedState.SinData(i, 7) = 2 Then brush.Color = ColorTranslator.FromOle(RGB(255, 0, 0))
                    Else
                        brush.Color = Color.Black
                    End If

                    ' Label text is chosen by precedence: the free-name menu item first, then the
                    ' default menu item, and otherwise XAxisLabel.
                    If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                        ' A stored name equal to Messages.П produces an empty label, which is
                        ' still measured and drawn.
                        If SharedState.SinData(i, 18) = Messages.П Then
                            _currentText = ""
                        Else
                            _currentText = SharedState.SinData(i, 18)
                        End If
                    ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                        _currentText = Messages.ist & SharedState.SinData(i, 9)
                    Else
                        ' Mode 0 prefixes the grid number with Messages.ist, mode 3 uses the
                        ' number alone, and any other value converts the name through
                        ' JikumeiHenko.
                        If SharedState.XAxisLabel = 0 Then
                            _currentText = Messages.ist & SharedState.SinData(i, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            _currentText = SharedState.SinData(i, 9)
                        Else
                            ' JikumeiHenko takes its inputs from AxisDirection and AxisNameNumber
                            ' and returns its result in JikuNameHen, so both must be set before
                            ' the call and the result read after it.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko()
                            _currentText = SharedState.JikuNameHen
                        End If

                    End If

                    ' Centres the label on the grid line plus 30, measured with a 2000-wide
                    ' layout. For a grid line at 5000 and a measured width of 600, NX = 5030 − 300
                    ' = 4730. Math.Round rounds a .5 half-width to the even value.
                    NX = Int(Val(SharedState.SinData(i, 1)) + 30) - Math.Round(g.MeasureString(_currentText, printFont, 2000, M).Width / 2, 0)

                    ' The label row depends only on _scale, so every label in this pass shares the
                    ' same baseline.
                    NY = (2 / _scale)

                    g.DrawString(_currentText, printFont, brush, NX, NY)

                End If
            Next i
        ElseIf SharedState.AxisDisplay = 2 Then
            For i = 1 To SharedState.SinCount
                ' This mirrors the branch above for AxisDisplay 2: type-2 grid lines, the
                ' Messages.isu prefix, YAxisLabel, and AxisDirection 2.
                If SharedState.SinData(i, 0) = 2 Then
                    '          下に目盛り
                    If Checkカラー印刷.Checked = True Then
                        brush.Color = Color.Black
                        If SharedState.SinData(i, 7) = 9 Then brush.Color = ColorTranslator.FromOle(RGB(0, 125, 0))
                        If SharedState.SinData(i, 7) = 2 Then brush.Color = ColorTranslator.FromOle(RGB(255, 0, 0))
                    Else
                        brush.Color = Color.Black
                    End If

                    If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.SinData(i, 18) = Messages.П Then
                            _currentText = ""
                        Else
                            _currentText = SharedState.SinData(i, 18)
                        End If
                    ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                        _currentText = Messages.isu & SharedState.SinData(i, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            _currentText = Messages.isu & SharedState.SinData(i, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            _currentText = SharedState.SinData(i, 9)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko()
                            _currentText = SharedState.JikuNameHen
                        End If

                    End If

                    ' Centred in the same way, but on the grid line's column-2 coordinate.
                    NX = Int(Val(SharedState.SinData(i, 2)) + 30) - Math.Round(g.MeasureString(_currentText, printFont, 2000, M).Width / 2, 0)

                    NY = (2 / _scale)

                    g.DrawString(_currentText, printFont, brush, NX, NY)

                End If

            Next i
        End If
        ' Restores the y direction flipped before the labels.
        g.ScaleTransform(1, -1)
        ' Releases the label font, the shared brush, whichever pen was last created, and the
        ' StringFormat. Each object is created once in this method or replaced after disposal, so
        ' each is disposed exactly once.
        printFont.Dispose()
        brush.Dispose()
        pen.Dispose()
        M.Dispose()

    End Sub

End Class
End Namespace
