Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Draws the floor below in thin lines, then the current floor in thick teal lines. Room
        ''' names and marked-area labels are placed at each shape's centre. CadData rows are read by
        ''' column: 0 is the kind, 1 to 4 are the segment x1, y1, x2, y2, 5 is the name, 8 is the
        ''' floor, 9 is the shape number, 11 chooses how the centre is found, 14 hides the name and
        ''' 15 marks an area. Shapes are matched on column 9 against 1..Kaku4Count for four-sided
        ''' shapes and 1..Kaku3Count for triangles.
        ''' </summary>
        Private Sub DrawRoomLayout()
            ' zz is the single label font for every MeasureString and DrawString call in the
            ' method. Its size is fixed once, here, from scaleFactor, and it stays the same for
            ' the lower floor, the marked areas and the current floor.
            Dim zz As Font
            ' sk walks CadData rows from 1 to LineCount, ck walks shape numbers, Kd holds the
            ' floor number drawn as the floor below, k indexes the four coordinate columns, and
            ' cnt counts how many matching rows the current shape group has produced so far.
            Dim sk, ck, Kd, k, cnt As Integer
            Dim Shb As SolidBrush
            Dim Pen As Pen
            Dim fmt As StringFormat
            Dim msize As SizeF
            ' sx and sy are the top-left corner handed to DrawString. They are computed in the
            ' flipped coordinate space used while a label is drawn, not in the space used for the
            ' wall lines.
            Dim sx, sy As Single
            Dim sm As String = ""

            ' nn is the font size given to the Font constructor. Because it is an Integer, the
            ' scaled size is truncated by Fix, so 250 * 0.04 / 0.07 = 142.86 becomes 142.
            Dim nn As Integer
            Pen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
            Shb = New SolidBrush(ColorTranslator.FromOle(RGB(0, 102, 50)))
            ' Cad has bounds 0 to 4, but only slots 1 to 4 are used. They first hold the integer
            ' x1, y1, x2, y2 of a segment for DrawLine, and then Cad(1) and Cad(2) are reused as a
            ' label's centre point.
            Dim Cad(4) As Integer

            nn = 250
            If SharedState.scaleFactor > 0.04 Then
                ' The font size shrinks in inverse proportion once scaleFactor passes 0.04, so
                ' labels keep a steady size on screen. At 0.04 or less it stays 250. At 0.08 it
                ' becomes Fix(250 * 0.04 / 0.08) = 125, and at 0.1 it becomes 100.
                nn = Fix(nn * 0.04 / SharedState.scaleFactor)
            End If

            ' The Font constructor that takes a size and a style measures in points. Every exit
            ' path below disposes this font together with fmt, Shb and Pen, so all four are
            ' released whichever way the method ends.
            zz = New Font(Messages.DrawingFontName(), nn, FontStyle.Regular)
            ' fmt is a default StringFormat and is passed only to MeasureString. DrawString is
            ' called without it, so measuring and drawing both use the default layout settings.
            fmt = New StringFormat
            ' With no rows there is nothing to draw. The font above is already created at this
            ' point.
            If SharedState.LineCount = 0 Then
                ' This early exit releases the same four GDI+ objects, in the same order, as the
                ' two later exit points.
                zz.Dispose()
                fmt.Dispose()
                Shb.Dispose()
                Pen.Dispose()
                Exit Sub
            End If

            ' On floor 1 there is no floor below, so this whole block is skipped and only the
            ' current floor is drawn.
            If SharedState.Kaisu <> 1 Then
                ' In stage 4 the floor below comes from Kaidate, mapping 0, 1, 2 to floors 1, 2,
                ' 3. Any other Kaidate leaves Kd at 0, so only rows tagged floor 0 match. Outside
                ' stage 4 it is simply the floor under Kaisu.
                If _stage = 4 Then
                    If SharedState.Kaidate = 0 Then
                        Kd = 1
                    End If
                    If SharedState.Kaidate = 1 Then
                        Kd = 2
                    End If
                    If SharedState.Kaidate = 2 Then
                        Kd = 3
                    End If
                Else
                    ' On floor 3 this gives Kd = 2. A Kaisu of 0 or below also enters this block
                    ' outside stage 4, giving Kd = Kaisu - 1, so only rows tagged with that floor
                    ' number are drawn as the floor below.
                    Kd = SharedState.Kaisu - 1
                End If

                ' Rows are numbered from 1, so row 0 of CadData is never read. Every pass in this
                ' method repeats this full scan of rows 1 to LineCount with its own filter.
                For sk = 1 To SharedState.LineCount
                    ' Kinds 2, 5 and 500 are the room walls. The lower floor is drawn first so
                    ' that the current floor's thicker lines paint over it.
                    If SharedState.CadData(sk, 8) = Kd AndAlso (SharedState.CadData(sk, 0) = 2 Or SharedState.CadData(sk, 0) = 5 Or SharedState.CadData(sk, 0) = 500) Then
                        ' sm is cleared for every matching row, so a name kept from an earlier row
                        ' cannot decide this row's colour.
                        sm = ""
                        ' The name goes into sm only when Val reads it as 0, meaning it does not
                        ' start with a number. A name like "12" leaves sm empty, so that row never
                        ' counts as SpecialRoomName.
                        If Val(SharedState.CadData(sk, 5)) = 0 Then
                            sm = CStr(SharedState.CadData(sk, 5))
                        End If
                        ' The previous Pen, whatever its colour or width, is disposed before a new
                        ' one replaces it. On the floor below, a fresh Pen of the default width 1
                        ' is therefore built for each wall row.
                        Pen.Dispose()
                        ' Both branches draw the same segment, and only the colour differs: grey
                        ' for ordinary rooms, purple for SpecialRoomName.
                        If sm <> Messages.SpecialRoomName() Then
                            ' Ordinary rooms on the floor below are drawn in grey at width 1, much
                            ' thinner than the width 50 used later for the current floor's walls.
                            Pen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
                            Pen.DashStyle = DashStyle.Solid
                            For k = 1 To 4
                                ' Val reads the leading number of each coordinate column, and Int
                                ' rounds it toward negative infinity before CInt makes it an
                                ' Integer, so 910.6 becomes 910 and -12.3 becomes -13. A value
                                ' outside the Integer range makes CInt throw an OverflowException.
                                Cad(k) = CInt(Int(Val(SharedState.CadData(sk, k))))
                            Next
                            ' DrawLine joins (x1, y1) to (x2, y2) exactly as stored, so the
                            ' direction a segment was entered in makes no difference to the wall
                            ' drawn.
                            _graphics.DrawLine(Pen, Cad(1), Cad(2), Cad(3), Cad(4))
                        Else
                            Pen = New Pen(ColorTranslator.FromOle(RGB(153, 0, 204)))
                            Pen.DashStyle = DashStyle.Solid
                            For k = 1 To 4
                                Cad(k) = CInt(Int(Val(SharedState.CadData(sk, k))))
                            Next
                            _graphics.DrawLine(Pen, Cad(1), Cad(2), Cad(3), Cad(4))
                        End If
                    End If
                Next

                ' Lower-floor labels use the same purple as the special-room walls.
                Shb.Dispose()
                Shb = New SolidBrush(ColorTranslator.FromOle(RGB(153, 0, 204)))
                ' The guard only saves work, since For ck = 1 To 0 would run no times anyway. Both
                ' four-sided label passes for the floor below sit inside it.
                If SharedState.Kaku4Count > 0 Then
                    ' Every shape number is tested against every row, so this work grows as
                    ' Kaku4Count times LineCount. cnt is reset here so each group counts its rows
                    ' from zero.
                    For ck = 1 To SharedState.Kaku4Count
                        cnt = 0
                        For sk = 1 To SharedState.LineCount
                            ' A value of 0 in column 11 sends a group's rows to this bounding-box
                            ' pass. Rows with any other value in column 11 are labelled by the
                            ' next pass, which works from start points instead.
                            If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = Kd And SharedState.CadData(sk, 0) = 2 And SharedState.CadData(sk, 11) = 0 Then
                                sm = ""
                                If Val(SharedState.CadData(sk, 5)) = 0 Then
                                    sm = CStr(SharedState.CadData(sk, 5))
                                End If
                                ' On the lower floor, only groups whose rows carry SpecialRoomName
                                ' get a label. The first row with any other name ends the search
                                ' for this group only, because Exit For leaves the sk loop and ck
                                ' moves on.
                                If sm <> Messages.SpecialRoomName() Then
                                    Exit For
                                End If
                                cnt = cnt + 1
                                If cnt = 1 Then
                                    ' The first row sets the box and rows 2 to 4 only widen it.
                                    ' Each segment is ordered low to high first, so a segment
                                    ' drawn in either direction gives the same box.
                                    If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                        ' The box is written straight into the shared
                                        ' SharedState.WCoordX1, WCoordX2, WCoordY1 and WCoordY2
                                        ' fields, so each group overwrites whatever an earlier
                                        ' group or pass left there.
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                    Else
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                    End If
                                    ' Y is ordered independently of X, so a segment running up and
                                    ' to the left still gives X1 <= X2 and Y1 <= Y2.
                                    If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                    Else
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                    End If
                                ElseIf cnt = 2 Or cnt = 3 Or cnt = 4 Then
                                    If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 1)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 3)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                        End If
                                    Else
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 3)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 1)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                        End If
                                    End If
                                    If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 2)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 4)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                        End If
                                    Else
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 4)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 2)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                        End If
                                    End If
                                    ' A label appears only after a fourth matching row. Groups
                                    ' with fewer rows get none, and rows after the fourth are
                                    ' never read.
                                    If cnt = 4 Then
                                        ' The lower-floor label is always the fixed
                                        ' SpecialRoomName text, not the name stored in the row.
                                        _labelText2 = Messages.SpecialRoomName()
                                        ' With room names turned off, the group is still scanned
                                        ' but nothing is drawn.
                                        If Not 部屋名表示ToolStripMenuItem.Checked Then
                                            ' This Exit For comes before the first ScaleTransform,
                                            ' so leaving here cannot unbalance the flip. It only
                                            ' ends this group without drawing.
                                            Exit For
                                        End If
                                        ' The text is drawn with the y axis flipped, and the
                                        ' second ScaleTransform(1, -1) below undoes it. The two
                                        ' calls must stay paired, with no Exit For between them,
                                        ' or every later drawing call would be mirrored. While
                                        ' flipped, the label's y position is negated, which is why
                                        ' sy starts from -Cad(2).
                                        _graphics.ScaleTransform(1, -1)
                                        ' The label goes at the centre of the bounding box of the
                                        ' group's first four rows. Box x 0..910 and y 0..1820
                                        ' gives (455,910). Int rounds toward negative infinity, so
                                        ' (-5 + 0) / 2 becomes -3.
                                        Cad(1) = CInt(Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2))
                                        ' The y centre is found the same way, in unflipped
                                        ' coordinates. It is negated only when sy is formed below.
                                        Cad(2) = CInt(Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2))
                                        ' The 3000 is the layout width for measuring. A name wider
                                        ' than that is measured as wrapped text.
                                        msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                        ' Math.Round with 0 digits rounds a half to the nearest
                                        ' even number. A measured width of 601 gives 300.5, which
                                        ' rounds to 300, so sx = Cad(1) - 300.
                                        sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                        ' The label is centred on the point. If MeasureString
                                        ' gives 600 x 250, then sx = Cad(1) - 300 and sy = -Cad(2)
                                        ' - 125.
                                        sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                        ' On the floor below, Shb is the purple brush made just
                                        ' before these label passes, and the text is drawn without
                                        ' fmt.
                                        _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                        _graphics.ScaleTransform(1, -1)
                                        ' Once the label is drawn, the scan for this shape number
                                        ' ends. The next ck starts again with cnt at zero.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' This pass covers the same kind 2 rows on the floor below, but only rows
                    ' whose column 11 is nonzero. The two tests are opposites, so any one row is
                    ' counted by one of the two passes and never by both.
                    For ck = 1 To SharedState.Kaku4Count
                        cnt = 0
                        For sk = 1 To SharedState.LineCount
                            If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = Kd And SharedState.CadData(sk, 0) = 2 And SharedState.CadData(sk, 11) <> 0 Then
                                sm = ""
                                If Val(SharedState.CadData(sk, 5)) = 0 Then
                                    sm = CStr(SharedState.CadData(sk, 5))
                                End If
                                If sm <> Messages.SpecialRoomName() Then
                                    Exit For
                                End If
                                cnt = cnt + 1
                                If cnt = 1 Then
                                    ' Only the start point of each row, columns 1 and 2, is kept.
                                    ' The raw CadData values are stored and turned into numbers
                                    ' with Val only when the centre is computed. _tileGrid
                                    ' persists between groups, and each group overwrites slots 0
                                    ' to 2 before reading them.
                                    _tileGrid(0, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(0, 1) = SharedState.CadData(sk, 2)
                                ElseIf cnt = 2 Then
                                    _tileGrid(1, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(1, 1) = SharedState.CadData(sk, 2)
                                ElseIf cnt = 3 Then
                                    _tileGrid(2, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(2, 1) = SharedState.CadData(sk, 2)
                                Else
                                    ' Only cnt = 4 reaches this branch, because the Exit For below
                                    ' ends the loop before a fifth row.
                                    If cnt = 4 Then
                                        _tileGrid(3, 0) = SharedState.CadData(sk, 1)
                                        _tileGrid(3, 1) = SharedState.CadData(sk, 2)
                                    End If
                                    ' The label text and the menu test come after slot 3 is
                                    ' filled, so the fourth row's start point is stored even when
                                    ' the label is then skipped.
                                    _labelText2 = Messages.SpecialRoomName()
                                    If Not 部屋名表示ToolStripMenuItem.Checked Then
                                        Exit For
                                    End If
                                    _graphics.ScaleTransform(1, -1)
                                    ' For these groups the centre is the midpoint of the start
                                    ' points of rows 1 and 3, taken as opposite corners. Starts
                                    ' (0,0), (910,0), (910,910), (0,910) give (455,455). The start
                                    ' point of row 4 is stored in _tileGrid but plays no part in
                                    ' the centre.
                                    Cad(1) = CInt(Int((Val(_tileGrid(0, 0)) + Val(_tileGrid(2, 0))) / 2))
                                    Cad(2) = CInt(Int((Val(_tileGrid(0, 1)) + Val(_tileGrid(2, 1))) / 2))
                                    msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                    sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                    sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                    _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                    _graphics.ScaleTransform(1, -1)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If

                ' Triangle groups use kind 5 rows and have no column 11 test, so every triangle's
                ' centre comes from three start points. The kind test keeps a triangle numbered 3
                ' apart from a four-sided shape numbered 3.
                If SharedState.Kaku3Count > 0 Then
                    For ck = 1 To SharedState.Kaku3Count
                        cnt = 0
                        For sk = 1 To SharedState.LineCount
                            If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = Kd And SharedState.CadData(sk, 0) = 5 Then
                                sm = ""
                                If Val(SharedState.CadData(sk, 5)) = 0 Then
                                    sm = CStr(SharedState.CadData(sk, 5))
                                End If
                                If sm <> Messages.SpecialRoomName() Then
                                    Exit For
                                End If
                                cnt = cnt + 1
                                If cnt = 1 Then
                                    ' Each vertex is the start point (columns 1 and 2) of a row,
                                    ' taken in row order.
                                    _pointXs(0) = SharedState.CadData(sk, 1)
                                    _pointYs(0) = SharedState.CadData(sk, 2)
                                    _pointXs(3) = SharedState.CadData(sk, 1)
                                    _pointYs(3) = SharedState.CadData(sk, 2)
                                ElseIf cnt = 2 Then
                                    _pointXs(1) = SharedState.CadData(sk, 1)
                                    _pointYs(1) = SharedState.CadData(sk, 2)
                                Else
                                    ' The label is drawn once the third row is reached.
                                    If cnt = 3 Then
                                        _pointXs(2) = SharedState.CadData(sk, 1)
                                        _pointYs(2) = SharedState.CadData(sk, 2)
                                    End If
                                    ' After the third row the label is either drawn or skipped,
                                    ' and Exit For ends the group in both cases, so a triangle
                                    ' never reads a fourth row.
                                    _labelText2 = Messages.SpecialRoomName()
                                    If Not 部屋名表示ToolStripMenuItem.Checked Then
                                        Exit For
                                    End If
                                    _graphics.ScaleTransform(1, -1)
                                    ' The centre is the centroid of the three start points. (0,0),
                                    ' (900,0), (0,900) give (300,300). Slot 3 repeats the first
                                    ' vertex and is not used here.
                                    Cad(1) = CInt(Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3))
                                    ' Int floors the division, so (0 + 910 + 455) / 3 = 455 stays
                                    ' 455, while (1 + 1 + 2) / 3 = 1.33 becomes 1.
                                    Cad(2) = CInt(Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3))
                                    msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                    sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                    sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                    _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                    _graphics.ScaleTransform(1, -1)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If

                ' Area outlines are drawn after the floor below's walls and special-room labels,
                ' so where they overlap, the 40-wide lines cover them. The area labels are drawn
                ' after these lines and so sit on top of them.
                For sk = 1 To SharedState.LineCount
                    ' Kind 10 rows are the marked areas. They are drawn 40 wide, green when column
                    ' 15 is 1 and red otherwise.
                    If SharedState.CadData(sk, 8) = Kd AndAlso SharedState.CadData(sk, 0) = 10 Then
                        ' As with the lower-floor walls, the Pen is disposed and rebuilt for each
                        ' kind 10 row. Only its colour depends on the row.
                        Pen.Dispose()
                        ' Any value in column 15 other than 1, including 0, gives the red pen.
                        If SharedState.CadData(sk, 15) = 1 Then
                            ' Marked areas use the same green (4, 124, 32) as their labels later.
                            ' The width of 40 is set after the Pen is constructed.
                            Pen = New Pen(ColorTranslator.FromOle(RGB(4, 124, 32)))
                            Pen.DashStyle = DashStyle.Solid
                            Pen.Width = 40
                        Else
                            Pen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
                            Pen.DashStyle = DashStyle.Solid
                            Pen.Width = 40
                        End If
                        For k = 1 To 4
                            Cad(k) = CInt(Int(Val(SharedState.CadData(sk, k))))
                        Next
                        _graphics.DrawLine(Pen, Cad(1), Cad(2), Cad(3), Cad(4))
                    End If
                Next

                ' The area label passes repeat the two room passes on kind 10 rows of the floor
                ' below. This loop uses the bounding-box centre for column 11 = 0, and the next
                ' loop uses start points for nonzero column 11.
                If SharedState.Kaku4Count > 0 Then
                    For ck = 1 To SharedState.Kaku4Count
                        cnt = 0
                        For sk = 1 To SharedState.LineCount
                            ' Area groups skip the room-name test. Any kind 10 row in the group
                            ' counts toward the four.
                            If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = Kd And SharedState.CadData(sk, 0) = 10 And SharedState.CadData(sk, 11) = 0 Then
                                cnt = cnt + 1
                                If cnt = 1 Then
                                    If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                    Else
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                    End If
                                    If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                    Else
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                    End If
                                ElseIf cnt = 2 Or cnt = 3 Or cnt = 4 Then
                                    If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 1)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 3)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                        End If
                                    Else
                                        If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 3)) Then
                                            SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                        End If
                                        If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 1)) Then
                                            SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                        End If
                                    End If
                                    If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 2)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 4)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                        End If
                                    Else
                                        If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 4)) Then
                                            SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                        End If
                                        If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 2)) Then
                                            SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                        End If
                                    End If
                                    If cnt = 4 Then
                                        ' The brush and the label text are both chosen from column
                                        ' 15 of the fourth row alone, so a group that mixes marked
                                        ' and unmarked rows takes its colour from that row. The
                                        ' brush is replaced before the menu test, so it changes
                                        ' even when names are hidden.
                                        Shb.Dispose()
                                        If SharedState.CadData(sk, 15) = 1 Then
                                            Shb = New SolidBrush(ColorTranslator.FromOle(RGB(4, 124, 32)))
                                            _labelText2 = Messages.MarkedAreaLabel()
                                        Else
                                            ' The red label brush is (200, 0, 0), darker than the
                                            ' (255, 0, 0) pen used for the unmarked area's
                                            ' outline.
                                            Shb = New SolidBrush(ColorTranslator.FromOle(RGB(200, 0, 0)))
                                            _labelText2 = Messages.UnmarkedAreaLabel()
                                        End If
                                        If Not 部屋名表示ToolStripMenuItem.Checked Then
                                            Exit For
                                        End If
                                        _graphics.ScaleTransform(1, -1)
                                        Cad(1) = CInt(Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2))
                                        Cad(2) = CInt(Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2))
                                        msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                        sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                        sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                        _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                        _graphics.ScaleTransform(1, -1)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' Groups with a nonzero column 11 take their centre from the start points of
                    ' rows 1 and 3, just as the special-room start-point pass does.
                    For ck = 1 To SharedState.Kaku4Count
                        cnt = 0
                        For sk = 1 To SharedState.LineCount
                            If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = Kd And SharedState.CadData(sk, 0) = 10 And SharedState.CadData(sk, 11) <> 0 Then
                                cnt = cnt + 1
                                If cnt = 1 Then
                                    _tileGrid(0, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(0, 1) = SharedState.CadData(sk, 2)
                                ElseIf cnt = 2 Then
                                    _tileGrid(1, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(1, 1) = SharedState.CadData(sk, 2)
                                ElseIf cnt = 3 Then
                                    _tileGrid(2, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(2, 1) = SharedState.CadData(sk, 2)
                                Else
                                    If cnt = 4 Then
                                        _tileGrid(3, 0) = SharedState.CadData(sk, 1)
                                        _tileGrid(3, 1) = SharedState.CadData(sk, 2)
                                    End If
                                    ' Here too the brush is rebuilt for each group that reaches
                                    ' four rows, and only this group's fourth row decides the
                                    ' colour and the text.
                                    Shb.Dispose()
                                    If SharedState.CadData(sk, 15) = 1 Then
                                        Shb = New SolidBrush(ColorTranslator.FromOle(RGB(4, 124, 32)))
                                        _labelText2 = Messages.MarkedAreaLabel()
                                    Else
                                        Shb = New SolidBrush(ColorTranslator.FromOle(RGB(200, 0, 0)))
                                        _labelText2 = Messages.UnmarkedAreaLabel()
                                    End If
                                    If Not 部屋名表示ToolStripMenuItem.Checked Then
                                        Exit For
                                    End If
                                    _graphics.ScaleTransform(1, -1)
                                    Cad(1) = CInt(Int((Val(_tileGrid(0, 0)) + Val(_tileGrid(2, 0))) / 2))
                                    Cad(2) = CInt(Int((Val(_tileGrid(0, 1)) + Val(_tileGrid(2, 1))) / 2))
                                    msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                    sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                    sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                    _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                    _graphics.ScaleTransform(1, -1)
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If

                ' On floor 4 only the floor below and its areas are drawn. The current floor's
                ' walls and names are left out.
                If SharedState.Kaisu = 4 Then
                    ' Leaving here means rows tagged with the current floor are never drawn on
                    ' floor 4. The same four objects are released first.
                    zz.Dispose()
                    fmt.Dispose()
                    Shb.Dispose()
                    Pen.Dispose()
                    Exit Sub
                End If
            End If

            ' The current floor uses Kaisu directly, not Kd, and is drawn wider (50) than the
            ' marked areas (40).
            Pen.Dispose()
            ' This point is reached directly on floor 1 and after the floor below otherwise. A
            ' single Pen serves every current-floor wall, unlike the floor below, whose Pen is
            ' rebuilt for each row.
            Pen = New Pen(ColorTranslator.FromOle(RGB(0, 128, 128)))
            Pen.Width = 50
            Pen.DashStyle = DashStyle.Solid
            For sk = 1 To SharedState.LineCount
                ' Kinds 2, 5 and 500 again select walls, now filtered on Kaisu. On floor 1 these
                ' walls and their labels are the only things drawn.
                If SharedState.CadData(sk, 8) = SharedState.Kaisu AndAlso (SharedState.CadData(sk, 0) = 2 Or SharedState.CadData(sk, 0) = 5 Or SharedState.CadData(sk, 0) = 500) Then
                    sm = ""
                    If Val(SharedState.CadData(sk, 5)) = 0 Then
                        sm = CStr(SharedState.CadData(sk, 5))
                    End If
                    ' SpecialRoomName rows are not drawn on the current floor.
                    If sm <> Messages.SpecialRoomName() Then
                        ' The same floor-and-convert rule as on the floor below turns each
                        ' coordinate into an Integer before DrawLine.
                        For k = 1 To 4
                            Cad(k) = CInt(Int(Val(SharedState.CadData(sk, k))))
                        Next
                        _graphics.DrawLine(Pen, Cad(1), Cad(2), Cad(3), Cad(4))
                    End If
                End If
            Next

            ' This must come after the area labels, which left Shb green or red.
            Shb.Dispose()
            Shb = New SolidBrush(ColorTranslator.FromOle(RGB(0, 128, 128)))
            ' The current floor's labels use the same teal as its walls and run the same three
            ' passes as the floor below: bounding box, start points, then triangles.
            If SharedState.Kaku4Count > 0 Then
                For ck = 1 To SharedState.Kaku4Count
                    cnt = 0
                    For sk = 1 To SharedState.LineCount
                        If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = SharedState.Kaisu And SharedState.CadData(sk, 0) = 2 And SharedState.CadData(sk, 11) = 0 Then
                            sm = ""
                            If Val(SharedState.CadData(sk, 5)) = 0 Then
                                sm = CStr(SharedState.CadData(sk, 5))
                            End If
                            ' This test is the reverse of the one on the lower floor. Here a group
                            ' stops at its first SpecialRoomName row, so only ordinary rooms are
                            ' labelled on the current floor.
                            If sm = Messages.SpecialRoomName() Then
                                Exit For
                            End If
                            cnt = cnt + 1
                            ' The box is built exactly as on the floor below, from the smaller and
                            ' larger end of each of the group's first four rows.
                            If cnt = 1 Then
                                If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                    ' The box is kept in SharedState.WCoordX1..Y2. After return
                                    ' those fields hold the box of the last group that reached a
                                    ' first row.
                                    SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                    SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                Else
                                    SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                    SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                End If
                                If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                    SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                    SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                Else
                                    SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                    SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                End If
                            ElseIf cnt = 2 Or cnt = 3 Or cnt = 4 Then
                                If Val(SharedState.CadData(sk, 1)) <= Val(SharedState.CadData(sk, 3)) Then
                                    If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 1)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 1))
                                    End If
                                    If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 3)) Then
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 3))
                                    End If
                                Else
                                    If SharedState.WCoordX1 > Val(SharedState.CadData(sk, 3)) Then
                                        SharedState.WCoordX1 = Val(SharedState.CadData(sk, 3))
                                    End If
                                    If SharedState.WCoordX2 < Val(SharedState.CadData(sk, 1)) Then
                                        SharedState.WCoordX2 = Val(SharedState.CadData(sk, 1))
                                    End If
                                End If
                                If Val(SharedState.CadData(sk, 2)) <= Val(SharedState.CadData(sk, 4)) Then
                                    If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 2)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 2))
                                    End If
                                    If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 4)) Then
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 4))
                                    End If
                                Else
                                    If SharedState.WCoordY1 > Val(SharedState.CadData(sk, 4)) Then
                                        SharedState.WCoordY1 = Val(SharedState.CadData(sk, 4))
                                    End If
                                    If SharedState.WCoordY2 < Val(SharedState.CadData(sk, 2)) Then
                                        SharedState.WCoordY2 = Val(SharedState.CadData(sk, 2))
                                    End If
                                End If
                                ' Reaching four rows is what makes a room eligible for a label.
                                ' The text, SitumeiHyoji and both hide tests here all come from
                                ' this fourth row.
                                If cnt = 4 Then
                                    ' The label is the stored name of the group's fourth row.
                                    _labelText2 = CStr(SharedState.CadData(sk, 5))
                                    ' SitumeiHyoji is written to SharedState before the menu
                                    ' check, so it is updated even when room names are hidden. A
                                    ' value of 1 hides this room's label.
                                    SharedState.SitumeiHyoji = SharedState.CadData(sk, 14)
                                    ' Either hide test ends the group before the first
                                    ' ScaleTransform, so the transform state stays balanced when a
                                    ' label is skipped.
                                    If Not 部屋名表示ToolStripMenuItem.Checked Then
                                        Exit For
                                    End If
                                    ' Only the exact value 1 in column 14 hides the label. Any
                                    ' other value lets it be drawn.
                                    If SharedState.SitumeiHyoji = 1 Then
                                        Exit For
                                    End If
                                    _graphics.ScaleTransform(1, -1)
                                    Cad(1) = CInt(Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2))
                                    Cad(2) = CInt(Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2))
                                    msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                    sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                    sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                    ' Unlike on the floor below, the drawn text is the row's own
                                    ' stored name. Numeric names are drawn too, because sm is used
                                    ' only for the SpecialRoomName test and the label reads column
                                    ' 5 directly.
                                    _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                    _graphics.ScaleTransform(1, -1)
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Next

                ' This second current-floor pass handles groups with a nonzero column 11. It uses
                ' the start points of rows 1 and 3 as opposite corners and adds one more hide test
                ' before drawing.
                For ck = 1 To SharedState.Kaku4Count
                    cnt = 0
                    For sk = 1 To SharedState.LineCount
                        If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = SharedState.Kaisu And SharedState.CadData(sk, 0) = 2 And SharedState.CadData(sk, 11) <> 0 Then
                            sm = ""
                            If Val(SharedState.CadData(sk, 5)) = 0 Then
                                sm = CStr(SharedState.CadData(sk, 5))
                            End If
                            If sm = Messages.SpecialRoomName() Then
                                Exit For
                            End If
                            cnt = cnt + 1
                            If cnt = 1 Then
                                _tileGrid(0, 0) = SharedState.CadData(sk, 1)
                                _tileGrid(0, 1) = SharedState.CadData(sk, 2)
                            ElseIf cnt = 2 Then
                                _tileGrid(1, 0) = SharedState.CadData(sk, 1)
                                _tileGrid(1, 1) = SharedState.CadData(sk, 2)
                            ElseIf cnt = 3 Then
                                _tileGrid(2, 0) = SharedState.CadData(sk, 1)
                                _tileGrid(2, 1) = SharedState.CadData(sk, 2)
                            Else
                                If cnt = 4 Then
                                    _tileGrid(3, 0) = SharedState.CadData(sk, 1)
                                    _tileGrid(3, 1) = SharedState.CadData(sk, 2)
                                End If
                                ' The label and SitumeiHyoji come from the fourth row and are
                                ' stored before any hide test, as in the bounding-box pass.
                                _labelText2 = CStr(SharedState.CadData(sk, 5))
                                SharedState.SitumeiHyoji = SharedState.CadData(sk, 14)
                                If Not 部屋名表示ToolStripMenuItem.Checked Then
                                    Exit For
                                End If
                                If SharedState.SitumeiHyoji = 1 Then
                                    Exit For
                                End If
                                ' Unlike the bounding-box pass above, this pass and the triangle
                                ' pass also leave out rooms named HiddenRoomName.
                                If _labelText2 = Messages.HiddenRoomName() Then
                                    Exit For
                                End If
                                _graphics.ScaleTransform(1, -1)
                                ' Start points (0,0) for row 1 and (1820,910) for row 3 give the
                                ' centre (910,455).
                                Cad(1) = CInt(Int((Val(_tileGrid(0, 0)) + Val(_tileGrid(2, 0))) / 2))
                                Cad(2) = CInt(Int((Val(_tileGrid(0, 1)) + Val(_tileGrid(2, 1))) / 2))
                                msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                _graphics.ScaleTransform(1, -1)
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If

            ' Current-floor triangles stop at their first SpecialRoomName row, the reverse of the
            ' floor below, and a triangle's label is the stored name of its third row.
            If SharedState.Kaku3Count > 0 Then
                For ck = 1 To SharedState.Kaku3Count
                    cnt = 0
                    For sk = 1 To SharedState.LineCount
                        If SharedState.CadData(sk, 9) = ck And SharedState.CadData(sk, 8) = SharedState.Kaisu And SharedState.CadData(sk, 0) = 5 Then
                            sm = ""
                            If Val(SharedState.CadData(sk, 5)) = 0 Then
                                sm = CStr(SharedState.CadData(sk, 5))
                            End If
                            If sm = Messages.SpecialRoomName() Then
                                Exit For
                            End If
                            cnt = cnt + 1
                            If cnt = 1 Then
                                _pointXs(0) = SharedState.CadData(sk, 1)
                                _pointYs(0) = SharedState.CadData(sk, 2)
                                _pointXs(3) = SharedState.CadData(sk, 1)
                                _pointYs(3) = SharedState.CadData(sk, 2)
                            ElseIf cnt = 2 Then
                                _pointXs(1) = SharedState.CadData(sk, 1)
                                _pointYs(1) = SharedState.CadData(sk, 2)
                            Else
                                If cnt = 3 Then
                                    _pointXs(2) = SharedState.CadData(sk, 1)
                                    _pointYs(2) = SharedState.CadData(sk, 2)
                                End If
                                _labelText2 = CStr(SharedState.CadData(sk, 5))
                                ' The same hide rules as the four-sided shapes apply here: the
                                ' menu, SitumeiHyoji = 1 and HiddenRoomName.
                                SharedState.SitumeiHyoji = SharedState.CadData(sk, 14)
                                If Not 部屋名表示ToolStripMenuItem.Checked Then
                                    Exit For
                                End If
                                If SharedState.SitumeiHyoji = 1 Then
                                    Exit For
                                End If
                                If _labelText2 = Messages.HiddenRoomName() Then
                                    Exit For
                                End If
                                _graphics.ScaleTransform(1, -1)
                                Cad(1) = CInt(Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3))
                                Cad(2) = CInt(Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3))
                                msize = _graphics.MeasureString(_labelText2, zz, 3000, fmt)
                                ' A label measured at 400 x 250 and centred at (300,300) gets sx =
                                ' 300 - 200 = 100 and sy = -300 - 125 = -425 in the flipped space.
                                sx = Cad(1) - Math.Round(msize.Width / 2, 0)
                                sy = -Cad(2) - Math.Round(msize.Height / 2, 0)
                                _graphics.DrawString(_labelText2, zz, Shb, sx, sy)
                                _graphics.ScaleTransform(1, -1)
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            ' This is the normal end of the method. The four objects are released here, as at both
            ' early exits, and _graphics is not disposed.
            zz.Dispose()
            fmt.Dispose()
            Shb.Dispose()
            Pen.Dispose()
        End Sub
    End Class
End Namespace
