' Draws one level of a plan onto a Graphics surface: segments from SharedState.CadData whose
' column 8 matches a level number, captions centred on four-line and three-line groups, and,
' depending on PartIndex, thick overlay segments from MensekiData or KabetyoData. When
' _sectionIndex is not 1, a reference level is drawn first in black, purple, green and red, and
' the current level is then drawn over it in teal, so drawing order decides what shows through.
' Groups are found by scanning every line once for each group number in column 9, from 1 to
' Kaku4Count or Kaku3Count. The method uses SharedState.WCoordX1/X2/Y1/Y2,
' SharedState.SitumeiHyoji, CornerCoords, _xCoords and _yCoords as scratch space, so after a call
' they hold values from the last group processed. The pen, brush, font and StringFormat are
' released in the Finally block, including on every early Exit Sub path.
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Coordinates go to g without any scaling here, so whatever transform g carries on entry
        ''' maps drawing units to the output. Each temporary y flip made for a caption is undone
        ''' straight away, so g's transform is the same on exit as it was on entry.
        ''' </summary>
        Private Sub DrawFloorPlan(ByVal g As System.Drawing.Graphics)

            ' Slots 1 to 4 hold x1, y1, x2, y2 of the segment being drawn, and slot 0 is never
            ' used. For captions, slots 1 and 2 are reused to hold the centre point.
            Dim coords(4) As Integer

            Dim drawFont As Font

            Dim caption As String
            Dim i, k, Kaisu As Integer
            Dim n, count As Integer
            Dim fontSize As Single

            ' The pen and brush start out black. Each time a colour or width changes, the old
            ' object is disposed and a new one is created, and the last instance is disposed in
            ' Finally.
            Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
            Dim textBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

            ' A small font is created up front so that drawFont already refers to an object if the
            ' method leaves at the LineCount check; the Finally block disposes it unconditionally.
            fontSize = 9
            drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            caption = ""
            ' The StringFormat keeps its default settings and is used only to measure captions.
            Dim fmt As New StringFormat
            Dim textSize As System.Drawing.SizeF
            Dim roomName As String = ""
            Dim textX As Single
            Dim textY As Single
            Try

            ' With no lines there is nothing to draw. Exit Sub still runs the Finally block.
            If SharedState.LineCount = 0 Then
                Exit Sub
            End If

            ' The font size falls as _scale rises. For example, _scale 3 gives 800 / 4 = 200 and
            ' _scale 0 gives 800.
            fontSize = 800 / (1 + _scale)
            ' The 9-size font is disposed before the variable is pointed at its replacement;
            ' otherwise that first font would never be released.
            drawFont.Dispose()
            ' The family name comes from Messages.hqg when the shared print font equals
            ' Messages.ә, and from Messages.idx otherwise. SharedState.InsatuFont is not read
            ' again after this.
            If SharedState.InsatuFont = Messages.ә Then
                drawFont = New Font(Messages.hqg, fontSize, FontStyle.Regular)
            Else
                drawFont = New Font(Messages.idx, fontSize, FontStyle.Regular)
            End If

            ' Reference level block. It runs for every _sectionIndex except 1.
            If _sectionIndex <> 1 Then
                ' Index 4 looks up its reference level from Kaidate: 0, 1 and 2 map to 1, 2 and 3.
                ' Any other Kaidate value leaves the local Kaisu at its Integer default of 0.
                If _sectionIndex = 4 Then
                    If SharedState.Kaidate = 0 Then
                        Kaisu = 1
                    End If
                    If SharedState.Kaidate = 1 Then
                        Kaisu = 2
                    End If
                    If SharedState.Kaidate = 2 Then
                        Kaisu = 3
                    End If
                Else
                    ' Every other index uses the level one below it, so index 2 uses 1 and index 3
                    ' uses 2.
                    Kaisu = _sectionIndex - 1
                End If
                ' First pass: each line of type 2, 5 or 500 on the reference level is drawn as a
                ' plain segment.
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = Kaisu Then
                        If SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 500 Then
                            roomName = ""
                            ' Val returns 0 for text that does not start with a number. So
                            ' roomName takes column 5 only when that text is non-numeric or
                            ' numerically zero; a numeric column 5 leaves roomName empty, and it
                            ' can then never equal Messages.ifj.
                            If Val(SharedState.CadData(i, 5)) = 0 Then
                                roomName = SharedState.CadData(i, 5)
                            End If
                            ' Lines not named Messages.ifj are drawn black at width 20. Lines with
                            ' that name are drawn purple at width 30 in the same pass, so lines
                            ' later in the table paint over earlier ones.
                            If roomName <> Messages.ifj Then
                                linePen.Dispose()
                                linePen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
                                linePen.Width = 20
                                linePen.DashStyle = DashStyle.Solid
                                For n = 1 To 4
                                    ' Int rounds down, so 12.7 becomes 12 and -12.3 becomes -13.
                                    coords(n) = Int(Val(SharedState.CadData(i, n)))
                                Next
                                g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                            Else
                                linePen.Dispose()
                                linePen = New Pen(ColorTranslator.FromOle(RGB(153, 0, 204)))
                                linePen.Width = 30
                                linePen.DashStyle = DashStyle.Solid
                                For n = 1 To 4
                                    coords(n) = Int(Val(SharedState.CadData(i, n)))
                                Next
                                g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                            End If
                        End If
                    End If
                Next
                ' Captions on the reference level use a purple brush. It replaces the black one
                ' and is itself replaced before the type 10 captions.
                textBrush.Dispose()
                textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(153, 0, 204)))
                ' Groups with column 11 equal to 0: line type 2, group number k in column 9, on
                ' the reference level.
                If SharedState.Kaku4Count > 0 Then
                    For k = 1 To SharedState.Kaku4Count
                        count = 0
                        For i = 1 To SharedState.LineCount
                            If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = Kaisu And SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 11) = 0 Then
                                roomName = ""
                                If Val(SharedState.CadData(i, 5)) = 0 Then
                                    roomName = SharedState.CadData(i, 5)
                                End If
                                ' On the reference level, only groups named Messages.ifj get a
                                ' caption. The first matching line with any other name abandons
                                ' group k by jumping to 無, which sits on the Next of the k loop.
                                If roomName <> Messages.ifj Then
                                    GoTo 無
                                End If
                                count = count + 1
                                If count = 1 Then
                                    If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                    Else
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                    End If
                                    If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                    Else
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                    End If
                                ElseIf count = 2 Or count = 3 Or count = 4 Then
                                    If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(i, 1)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(i, 3)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                        End If
                                    Else
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(i, 3)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(i, 1)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                        End If
                                    End If
                                    If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(i, 2)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(i, 4)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                        End If
                                    Else
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(i, 4)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(i, 2)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                        End If
                                    End If
                                    ' The caption is drawn only after the fourth matching line. A
                                    ' group with fewer than four matching lines gets no caption,
                                    ' and lines past the fourth are never read because every path
                                    ' here jumps to the next group.
                                    If count = 4 Then
                                        ' The caption on the reference level is always the fixed
                                        ' text Messages.ifj, not the line's own column 5.
                                        caption = Messages.ifj
                                        ' With the menu item unchecked, the box is still computed
                                        ' but the caption is skipped.
                                        If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                            GoTo 無
                                        End If
                                        ' Flipping y makes the caption draw in a space where y is
                                        ' negated. A point at (cx, cy) in the original space sits
                                        ' at (cx, -cy) here, which is why textY below uses
                                        ' -coords(2).
                                        g.ScaleTransform(1.0, -1.0)
                                        ' The centre is the middle of the box: for X 0..100 and Y
                                        ' 0..50 it is (50, 25). Int rounds odd sums down, so (0 +
                                        ' 101) / 2 = 50.5 becomes 50.
                                        coords(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                                        coords(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                        ' The 3000 width limit makes longer captions wrap, so they
                                        ' are measured and drawn as several lines.
                                        textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                        ' The caption is centred on the point by moving it back
                                        ' half its size. With centre (50, 25) and a caption 40
                                        ' wide and 20 high, textX = 50 - 20 = 30 and textY = -25 -
                                        ' 10 = -35.
                                        textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                        textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                        g.DrawString(caption, drawFont, textBrush, textX, textY)
                                        ' Scaling y by -1 a second time restores the original
                                        ' transform. Without this line, every later segment and
                                        ' caption would be mirrored.
                                        g.ScaleTransform(1.0, -1.0)
                                        GoTo 無
                                    End If
                                End If
                            End If
                        Next
無:
                    Next
                    ' Groups with column 11 not equal to 0 use a different centre. It is the
                    ' midpoint of the start points of the first and third matching lines, not a
                    ' bounding box. When the four lines run in order around the shape, those two
                    ' start points are opposite corners.
                    For k = 1 To SharedState.Kaku4Count
                        count = 0
                        For i = 1 To SharedState.LineCount
                            If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = Kaisu And SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 11) <> 0 Then
                                roomName = ""
                                If Val(SharedState.CadData(i, 5)) = 0 Then
                                    roomName = SharedState.CadData(i, 5)
                                End If
                                If roomName <> Messages.ifj Then
                                    GoTo 無4
                                End If
                                count = count + 1
                                ' CornerCoords row n - 1 holds the start point of the nth matching
                                ' line. Rows 1 and 3 are filled but do not affect the centre.
                                If count = 1 Then
                                    CornerCoords(0, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(0, 1) = SharedState.CadData(i, 2)
                                ElseIf count = 2 Then
                                    CornerCoords(1, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(1, 1) = SharedState.CadData(i, 2)
                                ElseIf count = 3 Then
                                    CornerCoords(2, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(2, 1) = SharedState.CadData(i, 2)
                                Else
                                    ' Counts 1 to 3 each have their own branch, and count 4 always
                                    ' leaves the group with a jump. So this Else runs only at
                                    ' count 4, and the inner If is always true.
                                    If count = 4 Then
                                        CornerCoords(3, 0) = SharedState.CadData(i, 1)
                                        CornerCoords(3, 1) = SharedState.CadData(i, 2)
                                    End If
                                    caption = Messages.ifj
                                    If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                        GoTo 無4
                                    End If
                                    g.ScaleTransform(1.0, -1.0)
                                    ' Example: starts (0,0), (100,0), (120,60), (20,60). The
                                    ' centre is the midpoint of rows 0 and 2, ((0 + 120) / 2, (0 +
                                    ' 60) / 2) = (60, 30).
                                    coords(1) = Int((Val(CornerCoords(0, 0)) + Val(CornerCoords(2, 0))) / 2)
                                    coords(2) = Int((Val(CornerCoords(0, 1)) + Val(CornerCoords(2, 1))) / 2)
                                    textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                    textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                    textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                    g.DrawString(caption, drawFont, textBrush, textX, textY)
                                    g.ScaleTransform(1.0, -1.0)
                                    GoTo 無4
                                End If
                            End If
                        Next
無4:
                    Next

                End If
                ' Three-line groups: line type 5, grouped by column 9 up to Kaku3Count. There is
                ' no column 11 test, so every such group uses the mean of its vertices.
                If SharedState.Kaku3Count > 0 Then
                    For k = 1 To SharedState.Kaku3Count
                        count = 0
                        For i = 1 To SharedState.LineCount
                            If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = Kaisu And SharedState.CadData(i, 0) = 5 Then
                                roomName = ""
                                If Val(SharedState.CadData(i, 5)) = 0 Then
                                    roomName = SharedState.CadData(i, 5)
                                End If
                                If roomName <> Messages.ifj Then
                                    GoTo 無3
                                End If
                                count = count + 1
                                ' Slot 3 repeats the first vertex. The centre below reads slots 0
                                ' to 2 only.
                                If count = 1 Then
                                    _xCoords(0) = SharedState.CadData(i, 1)
                                    _yCoords(0) = SharedState.CadData(i, 2)
                                    _xCoords(3) = SharedState.CadData(i, 1)
                                    _yCoords(3) = SharedState.CadData(i, 2)
                                ElseIf count = 2 Then
                                    _xCoords(1) = SharedState.CadData(i, 1)
                                    _yCoords(1) = SharedState.CadData(i, 2)
                                Else
                                    ' After the third matching line the caption is drawn, and the
                                    ' group is left at once.
                                    If count = 3 Then
                                        _xCoords(2) = SharedState.CadData(i, 1)
                                        _yCoords(2) = SharedState.CadData(i, 2)
                                    End If
                                    caption = Messages.ifj
                                    If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                        GoTo 無3
                                    End If
                                    g.ScaleTransform(1.0, -1.0)
                                    ' The centre is the mean of the three start points. For
                                    ' example, (0,0), (90,0) and (0,60) give (90 / 3, 60 / 3) =
                                    ' (30, 20).
                                    coords(1) = Int((Val(_xCoords(0)) + Val(_xCoords(1)) + Val(_xCoords(2))) / 3)
                                    coords(2) = Int((Val(_yCoords(0)) + Val(_yCoords(1)) + Val(_yCoords(2))) / 3)
                                    textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                    textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                    textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                    g.DrawString(caption, drawFont, textBrush, textX, textY)
                                    g.ScaleTransform(1.0, -1.0)
                                    GoTo 無3
                                End If
                            End If
                        Next
無3:
                    Next
                End If


                ' Type 10 lines on the reference level are drawn at width 40. Column 15 equal to 1
                ' gives green, and anything else gives red.
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = Kaisu AndAlso SharedState.CadData(i, 0) = 10 Then
                        If SharedState.CadData(i, 15) = 1 Then

                            ' A green line is not drawn at all while SharedState.TaiyoPmenseki is
                            ' 0. 無22 is on the loop's Next, so only this line is skipped.
                            If SharedState.TaiyoPmenseki = 0.0 Then
                                GoTo 無22
                            End If
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(4, 124, 32)))
                            linePen.DashStyle = DashStyle.Solid
                            linePen.Width = 40
                        Else
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
                            linePen.DashStyle = DashStyle.Solid
                            linePen.Width = 40
                        End If
                        For n = 1 To 4
                            coords(n) = Int(Val(SharedState.CadData(i, n)))
                        Next
                        g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                    End If
無22:
                Next
                ' Captions for four-line type 10 groups. They use the same bounding-box centre as
                ' the type 2 groups but have no name filter, so every complete group qualifies.
                If SharedState.Kaku4Count > 0 Then
                    For k = 1 To SharedState.Kaku4Count
                        count = 0
                        For i = 1 To SharedState.LineCount

                            If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = Kaisu And SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 11) = 0 Then
                                count = count + 1
                                If count = 1 Then
                                    If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                    Else
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                    End If
                                    If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                    Else
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                    End If
                                ElseIf count = 2 Or count = 3 Or count = 4 Then
                                    If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(i, 1)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(i, 3)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                        End If
                                    Else
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(i, 3)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(i, 1)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                        End If
                                    End If
                                    If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(i, 2)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(i, 4)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                        End If
                                    Else
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(i, 4)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(i, 2)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                        End If
                                    End If
                                    If count = 4 Then
                                        ' Colour and caption follow column 15 of the fourth line
                                        ' only: green with Messages.ifk when it is 1, red with
                                        ' Messages.ifl otherwise. The brush is recreated for each
                                        ' caption.
                                        If SharedState.CadData(i, 15) = 1 Then
                                            ' When TaiyoPmenseki is 0, a green group loses its
                                            ' caption even though its box was already computed.
                                            If SharedState.TaiyoPmenseki = 0.0 Then
                                                GoTo 無2
                                            End If
                                            textBrush.Dispose()
                                            textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(4, 124, 32)))
                                            caption = Messages.ifk
                                        Else
                                            textBrush.Dispose()
                                            textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(200, 0, 0)))
                                            caption = Messages.ifl
                                        End If

                                        If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                            GoTo 無2
                                        End If
                                        g.ScaleTransform(1.0, -1.0)
                                        coords(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                                        coords(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                        textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                        textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                        textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                        g.DrawString(caption, drawFont, textBrush, textX, textY)
                                        g.ScaleTransform(1.0, -1.0)
                                        GoTo 無2
                                    End If
                                End If

                            End If
                        Next
無2:
                    Next
                    ' Type 10 groups with column 11 not equal to 0 use the same diagonal midpoint
                    ' of the first and third start points as the type 2 version above.
                    For k = 1 To SharedState.Kaku4Count
                        count = 0
                        For i = 1 To SharedState.LineCount
                            If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = Kaisu And SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 11) <> 0 Then
                                count = count + 1
                                If count = 1 Then
                                    CornerCoords(0, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(0, 1) = SharedState.CadData(i, 2)
                                ElseIf count = 2 Then
                                    CornerCoords(1, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(1, 1) = SharedState.CadData(i, 2)
                                ElseIf count = 3 Then
                                    CornerCoords(2, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(2, 1) = SharedState.CadData(i, 2)
                                Else
                                    If count = 4 Then
                                        CornerCoords(3, 0) = SharedState.CadData(i, 1)
                                        CornerCoords(3, 1) = SharedState.CadData(i, 2)
                                    End If
                                    ' The Else is reached only at count 4, for the same reason as
                                    ' in the type 2 diagonal pass. The colour rule matches the
                                    ' bounding-box pass.
                                    If SharedState.CadData(i, 15) = 1 Then
                                        If SharedState.TaiyoPmenseki = 0.0 Then
                                            GoTo 無23
                                        End If
                                        textBrush.Dispose()
                                        textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(4, 124, 32)))
                                        caption = Messages.ifk
                                    Else
                                        textBrush.Dispose()
                                        textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(200, 0, 0)))
                                        caption = Messages.ifl
                                    End If

                                    If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                        GoTo 無23
                                    End If
                                    g.ScaleTransform(1.0, -1.0)
                                    coords(1) = Int((Val(CornerCoords(0, 0)) + Val(CornerCoords(2, 0))) / 2)
                                    coords(2) = Int((Val(CornerCoords(0, 1)) + Val(CornerCoords(2, 1))) / 2)
                                    textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                    textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                    textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                    g.DrawString(caption, drawFont, textBrush, textX, textY)
                                    g.ScaleTransform(1.0, -1.0)
                                    GoTo 無23
                                End If
                            End If
                        Next
無23:
                    Next

                End If
                ' SharedState.Kaisu is a shared value, separate from the local Kaisu. When it
                ' equals 4, drawing stops after the reference level: neither the current level nor
                ' the overlays are drawn, and Finally still runs.
                If SharedState.Kaisu = 4 Then
                    Exit Sub
                End If
            End If

            '現在表示している階の処理 
            For i = 1 To SharedState.LineCount
                ' Column 8 is compared with _sectionIndex directly, with no mapping. Lines named
                ' Messages.ifj are not drawn on the current level. All others are teal at width
                ' 50, wider than the reference lines, and they paint over them.
                If SharedState.CadData(i, 8) = _sectionIndex Then
                    If SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 500 Then
                        roomName = ""
                        If Val(SharedState.CadData(i, 5)) = 0 Then
                            roomName = SharedState.CadData(i, 5)
                        End If
                        If roomName <> Messages.ifj Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(0, 128, 128)))
                            linePen.Width = 50
                            linePen.DashStyle = DashStyle.Solid
                            For n = 1 To 4
                                coords(n) = Int(Val(SharedState.CadData(i, n)))
                            Next
                            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                        End If
                    End If
                End If
            Next

            ' Captions on the current level are teal.
            textBrush.Dispose()
            textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 128, 128)))

            If SharedState.Kaku4Count > 0 Then
                For k = 1 To SharedState.Kaku4Count
                    count = 0
                    For i = 1 To SharedState.LineCount

                        If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 11) = 0 Then

                            roomName = ""
                            If Val(SharedState.CadData(i, 5)) = 0 Then
                                roomName = SharedState.CadData(i, 5)
                            End If
                            ' The name filter is reversed compared with the reference level: a
                            ' group with a line named Messages.ifj is skipped here.
                            If roomName = Messages.ifj Then
                                GoTo 無5
                            End If
                            count = count + 1
                            If count = 1 Then
                                If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                    SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                    SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                Else
                                    SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                    SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                End If
                                If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                    SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                    SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                Else
                                    SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                    SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                End If
                            ElseIf count = 2 Or count = 3 Or count = 4 Then
                                If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                    If SharedState.WCoordX1 > Val(SharedState.CadData(i, 1)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                    End If
                                    If SharedState.WCoordX2 < Val(SharedState.CadData(i, 3)) Then
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                    End If
                                Else
                                    If SharedState.WCoordX1 > Val(SharedState.CadData(i, 3)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                    End If
                                    If SharedState.WCoordX2 < Val(SharedState.CadData(i, 1)) Then
                                        SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                    End If
                                End If
                                If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                    If SharedState.WCoordY1 > Val(SharedState.CadData(i, 2)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                    End If
                                    If SharedState.WCoordY2 < Val(SharedState.CadData(i, 4)) Then
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                    End If
                                Else
                                    If SharedState.WCoordY1 > Val(SharedState.CadData(i, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                    End If
                                    If SharedState.WCoordY2 < Val(SharedState.CadData(i, 2)) Then
                                        SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                    End If
                                End If
                                If count = 4 Then
                                    ' The caption comes from column 5 of the fourth line, even
                                    ' when that text is numeric. Column 14 is copied into
                                    ' SharedState.SitumeiHyoji, and a value of 1 suppresses the
                                    ' caption.
                                    caption = SharedState.CadData(i, 5)
                                    SharedState.SitumeiHyoji = SharedState.CadData(i, 14)
                                    If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                        GoTo 無5
                                    End If
                                    If SharedState.SitumeiHyoji = 1 Then
                                        GoTo 無5
                                    End If
                                    g.ScaleTransform(1.0, -1.0)
                                    coords(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                                    coords(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                    textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                    textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                    textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                    g.DrawString(caption, drawFont, textBrush, textX, textY)
                                    g.ScaleTransform(1.0, -1.0)
                                    GoTo 無5
                                End If
                            End If
                        End If
                    Next
無5:
                Next
                For k = 1 To SharedState.Kaku4Count
                    count = 0
                    For i = 1 To SharedState.LineCount
                        ' The current-level diagonal pass also centres on the midpoint of the
                        ' first and third start points.
                        If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 11) <> 0 Then
                            roomName = ""
                            If Val(SharedState.CadData(i, 5)) = 0 Then
                                roomName = SharedState.CadData(i, 5)
                            End If
                            If roomName = Messages.ifj Then
                                GoTo 無25
                            End If
                            count = count + 1
                            If count = 1 Then
                                CornerCoords(0, 0) = SharedState.CadData(i, 1)
                                CornerCoords(0, 1) = SharedState.CadData(i, 2)
                            ElseIf count = 2 Then
                                CornerCoords(1, 0) = SharedState.CadData(i, 1)
                                CornerCoords(1, 1) = SharedState.CadData(i, 2)
                            ElseIf count = 3 Then
                                CornerCoords(2, 0) = SharedState.CadData(i, 1)
                                CornerCoords(2, 1) = SharedState.CadData(i, 2)
                            Else
                                If count = 4 Then
                                    CornerCoords(3, 0) = SharedState.CadData(i, 1)
                                    CornerCoords(3, 1) = SharedState.CadData(i, 2)
                                End If
                                caption = SharedState.CadData(i, 5)
                                SharedState.SitumeiHyoji = SharedState.CadData(i, 14)
                                If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                    GoTo 無25
                                End If
                                If SharedState.SitumeiHyoji = 1 Then
                                    GoTo 無25
                                End If
                                ' A caption equal to Messages.П is not drawn. This check exists
                                ' only in the diagonal and three-line passes of the current level,
                                ' not in the bounding-box pass.
                                If caption = Messages.П Then
                                    GoTo 無25
                                End If
                                g.ScaleTransform(1.0, -1.0)
                                coords(1) = Int((Val(CornerCoords(0, 0)) + Val(CornerCoords(2, 0))) / 2)
                                coords(2) = Int((Val(CornerCoords(0, 1)) + Val(CornerCoords(2, 1))) / 2)
                                textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                g.DrawString(caption, drawFont, textBrush, textX, textY)
                                g.ScaleTransform(1.0, -1.0)
                                GoTo 無25
                            End If
                        End If
                    Next
無25:
                Next

            End If
            ' Current-level three-line groups. They use the same name filter, column 14 test and
            ' Messages.П test as the diagonal pass.
            If SharedState.Kaku3Count > 0 Then
                For k = 1 To SharedState.Kaku3Count
                    count = 0
                    For i = 1 To SharedState.LineCount
                        If SharedState.CadData(i, 9) = k And SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 5 Then
                            roomName = ""
                            If Val(SharedState.CadData(i, 5)) = 0 Then
                                roomName = SharedState.CadData(i, 5)
                            End If
                            If roomName = Messages.ifj Then
                                GoTo 無26
                            End If
                            count = count + 1
                            If count = 1 Then
                                _xCoords(0) = SharedState.CadData(i, 1)
                                _yCoords(0) = SharedState.CadData(i, 2)
                                _xCoords(3) = SharedState.CadData(i, 1)
                                _yCoords(3) = SharedState.CadData(i, 2)
                            ElseIf count = 2 Then
                                _xCoords(1) = SharedState.CadData(i, 1)
                                _yCoords(1) = SharedState.CadData(i, 2)
                            Else
                                If count = 3 Then
                                    _xCoords(2) = SharedState.CadData(i, 1)
                                    _yCoords(2) = SharedState.CadData(i, 2)
                                End If
                                caption = SharedState.CadData(i, 5)
                                SharedState.SitumeiHyoji = SharedState.CadData(i, 14)
                                If maincad.部屋名表示ToolStripMenuItem.Checked = False Then
                                    GoTo 無26
                                End If
                                If SharedState.SitumeiHyoji = 1 Then
                                    GoTo 無26
                                End If
                                If caption = Messages.П Then
                                    GoTo 無26
                                End If
                                g.ScaleTransform(1.0, -1.0)
                                ' Example: vertices (10,10), (40,10) and (10,70) give a centre of
                                ' (60 / 3, 90 / 3) = (20, 30).
                                coords(1) = Int((Val(_xCoords(0)) + Val(_xCoords(1)) + Val(_xCoords(2))) / 3)
                                coords(2) = Int((Val(_yCoords(0)) + Val(_yCoords(1)) + Val(_yCoords(2))) / 3)
                                textSize = g.MeasureString(caption, drawFont, 3000, fmt)
                                textX = coords(1) - Math.Round(textSize.Width / 2, 0)
                                textY = -coords(2) - Math.Round(textSize.Height / 2, 0)
                                g.DrawString(caption, drawFont, textBrush, textX, textY)
                                g.ScaleTransform(1.0, -1.0)
                                GoTo 無26
                            End If
                        End If
                    Next
無26:
                Next
            End If

            ' Overlays are chosen by PartIndex: 1 reads MensekiData and 2 reads KabetyoData. Any
            ' other value draws no overlay. Rows in both tables start at 0, while CadData rows
            ' start at 1.
            If PartIndex = 1 Then
                ' With no rows the method ends here, after the plan itself has already been drawn.
                If SharedState.MensekiCount = 0 Then
                    Exit Sub
                End If

                ' Rows for this level are drawn in three passes by the code in column 7: codes 2
                ' and 3 first, then 4, then 1. Where they overlap, code 1 paints over 4, and 4
                ' paints over 2 and 3. Rows with other codes are skipped through 無51.
                For i = 0 To SharedState.MensekiCount - 1
                    If Val(SharedState.MensekiData(i, 0)) = _sectionIndex Then
                        If Val(SharedState.MensekiData(i, 7)) = 2 Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(153, 51, 204)))
                        ElseIf Val(SharedState.MensekiData(i, 7)) = 3 Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(204, 153, 102)))
                        Else
                            GoTo 無51
                        End If
                        ' Overlay lines are 120 wide, much wider than any plan line, so they cover
                        ' the plan segments underneath.
                        linePen.Width = 120

                        ' The endpoints come from columns 1, 2 and 4, 5. Column 3 is not read.
                        coords(1) = Int(Val(SharedState.MensekiData(i, 1)))
                        coords(2) = Int(Val(SharedState.MensekiData(i, 2)))
                        coords(3) = Int(Val(SharedState.MensekiData(i, 4)))
                        coords(4) = Int(Val(SharedState.MensekiData(i, 5)))
                        g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                    End If
無51:
                Next
                ' Second pass: code 4 rows in green.
                For i = 0 To SharedState.MensekiCount - 1
                    If Val(SharedState.MensekiData(i, 0)) = _sectionIndex Then
                        If Val(SharedState.MensekiData(i, 7)) = 4 Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(0, 128, 0)))
                            linePen.Width = 120
                            coords(1) = Int(Val(SharedState.MensekiData(i, 1)))
                            coords(2) = Int(Val(SharedState.MensekiData(i, 2)))
                            coords(3) = Int(Val(SharedState.MensekiData(i, 4)))
                            coords(4) = Int(Val(SharedState.MensekiData(i, 5)))
                            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                        End If
                    End If
                Next
                ' Last pass: code 1 rows in blue, drawn on top of everything else.
                For i = 0 To SharedState.MensekiCount - 1
                    If Val(SharedState.MensekiData(i, 0)) = _sectionIndex Then
                        If Val(SharedState.MensekiData(i, 7)) = 1 Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                            linePen.Width = 120
                            coords(1) = Int(Val(SharedState.MensekiData(i, 1)))
                            coords(2) = Int(Val(SharedState.MensekiData(i, 2)))
                            coords(3) = Int(Val(SharedState.MensekiData(i, 4)))
                            coords(4) = Int(Val(SharedState.MensekiData(i, 5)))
                            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                        End If
                    End If
                Next
            ElseIf PartIndex = 2 Then
                ' No rows means no overlay. Exit Sub still runs Finally.
                If SharedState.KabetyoCount = 0 Then
                    Exit Sub
                End If
                ' Code 2 rows are drawn first in purple. The code 1 rows in the next pass are
                ' drawn over them in blue, and other codes are not drawn.
                For i = 0 To SharedState.KabetyoCount - 1

                    If Val(SharedState.KabetyoData(i, 0)) = _sectionIndex Then
                        If Val(SharedState.KabetyoData(i, 7)) = 2 Then
                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(153, 51, 204)))
                            linePen.Width = 120
                            ' These use the same endpoint columns as the MensekiData overlay, with
                            ' column 3 skipped.
                            coords(1) = Int(Val(SharedState.KabetyoData(i, 1)))
                            coords(2) = Int(Val(SharedState.KabetyoData(i, 2)))
                            coords(3) = Int(Val(SharedState.KabetyoData(i, 4)))
                            coords(4) = Int(Val(SharedState.KabetyoData(i, 5)))
                            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))

                        End If
                    End If
                Next
                For i = 0 To SharedState.KabetyoCount - 1

                    If Val(SharedState.KabetyoData(i, 0)) = _sectionIndex Then
                        If Val(SharedState.KabetyoData(i, 7)) = 1 Then

                            linePen.Dispose()
                            linePen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                            linePen.Width = 120
                            coords(1) = Int(Val(SharedState.KabetyoData(i, 1)))
                            coords(2) = Int(Val(SharedState.KabetyoData(i, 2)))
                            coords(3) = Int(Val(SharedState.KabetyoData(i, 4)))
                            coords(4) = Int(Val(SharedState.KabetyoData(i, 5)))
                            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                        End If
                    End If
                Next
            End If

            Finally
                ' The last pen and brush created are disposed here, along with the font and
                ' StringFormat. Every Exit Sub above passes through this block.
                drawFont.Dispose()
                fmt.Dispose()
                linePen.Dispose()
                textBrush.Dispose()
            End Try
        End Sub

    End Class
End Namespace
