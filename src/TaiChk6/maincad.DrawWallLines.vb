' Paints the walls and marker points of the current floor onto the shared _graphics surface by
' walking the CadData rows from 1 to LineCount in several passes, in a fixed order. Each pass
' selects rows by the type code in column 0 and, in every pass except the type-8 markers, by
' column 8 matching Kaisu. For walls it draws wide white lines first and then coloured centre
' lines or outlines; WallUsageDisplay picks the column that sets the colour, and TaiShindanKOHO
' picks the shape. Helpers learn the current row through the _rowIndex field, and brace helpers
' get endpoints through SujikaiZusi. Later passes paint over earlier ones, so the order of the
' passes decides what stays visible.
Option Strict Off
Option Explicit On

Imports StructuralCalc
Imports VB = Microsoft.VisualBasic
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub DrawWallLines()

        ' Reused for every axis-aligned outline. All four of its fields are set again before each
        ' DrawRectangle, so nothing carries over from the previous row.
        Dim Rectan As System.Drawing.Rectangle
        ' Slots 1 to 4 hold the truncated x1, y1, x2, y2 of the current row. Slots 5 and 6 hold
        ' the perpendicular offset used for slanted outlines, and are filled only in those
        ' branches.
        Dim DO_ARRY(6) As Integer
        Dim I, dammy, Jdammy, NO As Integer
        ' These are typed Object, so the arithmetic on them is late-bound under Option Strict Off.
        ' They carry the direction and scale factor that give slanted outlines a fixed half-width.
        Dim DO_DUMMY1, DO_DUMMY2, DO_DUMMY3 As Object

        ' VB.RGB packs red + green*256 + blue*65536, the same layout ColorTranslator.FromOle
        ' reads, so every FromOle(VB.RGB(r, g, b)) in this method gives exactly that r, g, b.
        ' P_Pen00 is replaced with a new Pen each time a colour or width changes.
        Dim P_Pen00 As Pen = New Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 204)))
        Dim O_Brush As SolidBrush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(245, 255, 255)))
        dammy = 0

        Jdammy = 0

        ' The four counters are reset on every call, before the LineCount test. They read zero
        ' when there are no rows, and otherwise hold only the walls tallied in the brace pass at
        ' the end of this call.
        KataSujiHonsu(0) = 0
        KataSujiHonsu(1) = 0
        KataSujiHonsu(2) = 0
        KataSujiHonsu(3) = 0

        ' Rows are addressed 1-based (1 To LineCount). With no rows nothing is drawn, and the
        ' brace-count labels keep whatever text they had.
        If LineCount = 0 Then
            Return
        End If

        ' Rows of type 74 or 75 on this floor are drawn in two separate loops: first every white
        ' underlay, then every outline. Because of this split, a 160-wide white line for a later
        ' row cannot paint over the outline of an earlier row.
        If TaiShindanKOHO = 2 Then
            For NO = 1 To LineCount
                ' Val parses the leading number of each cell, so the floor and type tests compare
                ' numbers, not text.
                If Val(CadData(NO, 8)) = Kaisu And (Val(CadData(NO, 0)) = 74 Or Val(CadData(NO, 0)) = 75) Then
                    ' This is a 160-wide white underlay. It is wider than the 150-wide outline
                    ' drawn in the next loop, so the outline always sits on white.
                    P_Pen00 = New Pen(Brushes.White)
                    P_Pen00.Width = 160

                    ' All three branches draw the same segment. The vertical case reuses x1 for
                    ' both ends and the horizontal case reuses y1. Int rounds down, so 1234.7
                    ' becomes 1234 and -10.2 becomes -11.
                    If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                        For I = 1 To 4
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(1), DO_ARRY(4))
                    ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                        For I = 1 To 4
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(2))
                    Else
                        For I = 1 To 4
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                    End If
                End If
            Next NO

            For NO = 1 To LineCount
                If Val(CadData(NO, 8)) = Kaisu And (Val(CadData(NO, 0)) = 74 Or Val(CadData(NO, 0)) = 75) Then
                    ' This is the outline pass for the same rows: a thin dark-green pen of width
                    ' 20.
                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 102, 50)))
                    P_Pen00.Width = 20

                    ' A vertical wall gets a box 150 wide, centred on x, running from the smaller
                    ' y. For x=1000, y1=3000, y2=1000 this gives X 925, Y 1000, Width 150, Height
                    ' 2000, whichever end is stored first.
                    If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                        Rectan.X = Int(Val(CadData(NO, 1)) - 75)
                        Rectan.Y = Int(Math.Min(Val(CadData(NO, 2)), Val(CadData(NO, 4))))
                        Rectan.Width = 150
                        Rectan.Height = Int(Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))))

                        _graphics.DrawRectangle(P_Pen00, Rectan)

                    ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                        ' A horizontal wall gets the same box with the axes swapped. For
                        ' (500,200)-(100,200) this gives X 100, Y 125, Width 400, Height 150.
                        Rectan.X = Int(Math.Min(Val(CadData(NO, 1)), Val(CadData(NO, 3))))
                        Rectan.Y = Int(Val(CadData(NO, 2)) - 75)
                        Rectan.Width = Int(Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))))
                        Rectan.Height = 150
                        _graphics.DrawRectangle(P_Pen00, Rectan)
                    Else
                        ' A slanted wall has no axis-aligned box, so a rotated one is built.
                        ' DO_DUMMY3 scales the direction (dx, dy) so that (dy, -dx) times the
                        ' factor is a perpendicular 75 long, whatever the wall's length.
                        DO_DUMMY1 = Val(CadData(NO, 1)) - Val(CadData(NO, 3))
                        DO_DUMMY2 = Val(CadData(NO, 2)) - Val(CadData(NO, 4))
                        DO_DUMMY3 = 75 / Math.Sqrt(DO_DUMMY1 ^ 2 + DO_DUMMY2 ^ 2)
                        For I = 1 To 4
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        ' Worked example for (0,0)-(300,400): dx -300, dy -400, length 500, factor
                        ' 0.15, so DO_ARRY(5) is -45 and DO_ARRY(6) is -60. The first side then
                        ' runs (-60,45)-(240,445), 75 units from the wall.
                        DO_ARRY(5) = Int(DO_DUMMY1 * DO_DUMMY3)
                        DO_ARRY(6) = Int(DO_DUMMY2 * DO_DUMMY3)
                        ' The first two lines are the long sides, offset to either side of the
                        ' wall. The last two are end caps joining their ends. Together they close
                        ' a quadrilateral that matches the 150-wide boxes used for axis-aligned
                        ' walls.
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5))
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5))
                        _graphics.DrawLine(P_Pen00, DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                    End If
                    ' DrawLabels learns which row to annotate from _rowIndex, so the field must be
                    ' set just before each call.
                    _rowIndex = NO
                    DrawLabels()  '耐力壁選択表示
                End If
            Next NO
        End If
        '太線を描く

        If TaiShindanKOHO = 3 Then

            ' When TaiShindanKOHO is 3, every type-4 wall on this floor gets a white 160-wide
            ' underlay, whatever column 20 holds.
            For NO = 1 To LineCount

                If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 4 Then

                    P_Pen00 = New Pen(Drawing.Brushes.White)
                    P_Pen00.Width = 160

                    For I = 1 To 4
                        DO_ARRY(I) = Int(Val(CadData(NO, I)))
                    Next I
                    _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                End If
            Next NO
        Else

            ' In every other mode, only type-4 rows with a positive column 20 are whitened here.
            ' Such rows take the last branch of the main loop, which draws no white line of its
            ' own.
            For NO = 1 To LineCount

                If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 4 And Val(CadData(NO, 20)) > 0 Then

                    P_Pen00 = New Pen(Drawing.Brushes.White)
                    P_Pen00.Width = 160

                    For I = 1 To 4
                        DO_ARRY(I) = Int(Val(CadData(NO, I)))
                    Next I
                    _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                End If
            Next NO
        End If

        ' This is the main wall pass. Each type-4 row on this floor is styled by column 20,
        ' TaiShindanKOHO and WallUsageDisplay, and then labelled by DrawWallLabels.
        For NO = 1 To LineCount

            If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 4 Then

                ' The raw cell is compared here, not Val of it. Zero leads to the long branch
                ' below. Any other value goes to the Else branch, which draws a 130-wide outline
                ' with a 20-wide pen.
                If CadData(NO, 20) = 0 Then  '2006/11/09下地材以外

                    ' With TaiShindanKOHO 3, every wall in this branch gets a 150-wide outline.
                    ' With other values, the matching Else draws centre lines or 120-wide
                    ' outlines, depending on the mode.
                    If TaiShindanKOHO = 3 Then
                        '壁判定モード

                        If WallUsageDisplay = 0 Then

                            ' In mode 0 the colour comes from column 7. Each If tests a different
                            ' constant, so at most one matches and the order of the list does not
                            ' matter.
                            If Val(CadData(NO, 7)) = 10 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 102)))  'ピンク
                            If Val(CadData(NO, 7)) = 11 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 255, 255)))  '水色
                            If Val(CadData(NO, 7)) = 12 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 204)))  '薄紫
                            If Val(CadData(NO, 7)) = 13 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 102, 50)))  '肌色
                            If Val(CadData(NO, 7)) = 14 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 255, 51)))  '黄緑
                            If Val(CadData(NO, 7)) = 15 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 0, 204)))  'むらさき
                            If Val(CadData(NO, 7)) = 16 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 0)))    '赤茶
                            If Val(CadData(NO, 7)) = 17 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 102, 50)))  '緑
                            If Val(CadData(NO, 7)) = 18 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                            If Val(CadData(NO, 7)) = 19 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            If Val(CadData(NO, 7)) = 20 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(119, 119, 119)))   '薄茶
                            If Val(CadData(NO, 7)) = 50 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 204)))
                            If Val(CadData(NO, 7)) = 51 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 204)))
                            If Val(CadData(NO, 7)) = 52 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                            If Val(CadData(NO, 7)) = 53 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 51, 51)))
                            If Val(CadData(NO, 7)) = 54 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 0)))
                            If Val(CadData(NO, 7)) = 55 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 153, 0)))
                            If Val(CadData(NO, 7)) = 56 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(77, 77, 77)))
                            If Val(CadData(NO, 7)) = 57 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 0)))
                            If Val(CadData(NO, 7)) = 58 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 153, 204)))
                            If Val(CadData(NO, 7)) = 59 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 153, 255)))
                            ' The mode 0 outline uses a 40-wide pen. The other modes of this
                            ' branch use 80 for the same shape.
                            P_Pen00.Width = 40
                            ' This is the same vertical, horizontal or slanted split as the first
                            ' outline pass, with the same half-width of 75.
                            If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                                ' The rectangle is centred on the wall line (x - 75, 150 wide) and
                                ' runs from the lower y to the upper one, so it covers the wall
                                ' whichever end is stored first.
                                Rectan.X = Int(Val(CadData(NO, 1)) - 75)
                                Rectan.Y = Int(Math.Min(Val(CadData(NO, 2)), Val(CadData(NO, 4))))
                                Rectan.Width = 150
                                Rectan.Height = Int(Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))))

                                _graphics.DrawRectangle(P_Pen00, Rectan)

                            ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                ' The rectangle runs from the smaller x to the larger one, so it
                                ' covers the wall whichever end is stored first.
                                Rectan.X = Int(Math.Min(Val(CadData(NO, 1)), Val(CadData(NO, 3))))
                                Rectan.Y = Int(Val(CadData(NO, 2)) - 75)
                                Rectan.Width = Int(Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))))
                                Rectan.Height = 150
                                _graphics.DrawRectangle(P_Pen00, Rectan)
                            Else
                                DO_DUMMY1 = Val(CadData(NO, 1)) - Val(CadData(NO, 3))
                                DO_DUMMY2 = Val(CadData(NO, 2)) - Val(CadData(NO, 4))
                                ' The scale is 75 divided by the wall's length, so the outline
                                ' stays the same width for short and long walls.
                                DO_DUMMY3 = 75 / Math.Sqrt(DO_DUMMY1 ^ 2 + DO_DUMMY2 ^ 2)
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                DO_ARRY(5) = Int(DO_DUMMY1 * DO_DUMMY3)
                                DO_ARRY(6) = Int(DO_DUMMY2 * DO_DUMMY3)

                                ' All four sides are drawn here: two long sides and two end caps.
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                            End If
                        Else
                            '耐力壁選択表示
                            If WallUsageDisplay = 1 Then
                                ' Every mode from 1 to 9 starts by whitening the wall with a
                                ' 160-wide line. The pen is then replaced by the mode's colour,
                                ' and the outline after the mode block is drawn in that colour.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' In mode 1 the colour comes from column 16. The codes 1, 21, 2, 3
                                ' and 4 each map to one colour.
                                If Val(CadData(NO, 16)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                If Val(CadData(NO, 16)) = 21 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                                If Val(CadData(NO, 16)) = 2 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                If Val(CadData(NO, 16)) = 3 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                If Val(CadData(NO, 16)) = 4 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            ElseIf WallUsageDisplay = 2 Then
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' In mode 2, when (Kaidate, Kaisu) is (1, 2) or (2, 3), every wall
                                ' is green. Otherwise column 23 picks green, grey or red for the
                                ' values 1, 2 or 3.
                                If (Kaidate = 1 And Kaisu = 2) Or (Kaidate = 2 And Kaisu = 3) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                Else
                                    If Val(CadData(NO, 23)) = 1 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))   '緑
                                    ElseIf Val(CadData(NO, 23)) = 2 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                    ElseIf Val(CadData(NO, 23)) = 3 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))            '赤
                                    End If

                                    ' Column 26 is tested after column 23, so a 1 here overrides
                                    ' that choice. For example, column 23 = 3 with column 26 = 1
                                    ' ends up light cyan.
                                    If Val(CadData(NO, 26)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                End If
                            ElseIf WallUsageDisplay = 3 Then                '入力階高の高さに色を変える
                                ' Mode 3 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' Mode 3 makes two tests: column 9 above FloorDisplayNo + 20, and
                                ' column 25 equal to 1. Both give red, only the first gives green,
                                ' only the second gives light cyan, and neither gives grey. With
                                ' FloorDisplayNo 5, column 9 = 26 and column 25 = 0 give green.
                                If Val(CadData(NO, 9)) > (FloorDisplayNo + 20) And Val(CadData(NO, 25)) = 1 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 9)) > (FloorDisplayNo + 20) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                ElseIf Val(CadData(NO, 25)) = 1 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                            ElseIf WallUsageDisplay = 4 Then
                                ' Mode 4 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' Mode 4 reads column 50: 6 gives orange, 7 gives red, and any
                                ' other value gives light cyan.
                                If Val(CadData(NO, 50)) = 6 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 180, 0)))
                                ElseIf Val(CadData(NO, 50)) = 7 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))                              '赤
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))                             '薄水
                                End If


                            ElseIf WallUsageDisplay = 6 Then                            '端部判定
                                ' Mode 6 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' Mode 6 sorts walls by their projections. A wall with dx or dy
                                ' exactly 0 is grey. Otherwise the smaller of |dx| and |dy|
                                ' decides: under 50 is red, under 100 is green, and anything else
                                ' is light cyan. So (0,0)-(40,900) is red, (0,0)-(80,900) is
                                ' green, and (0,0)-(300,400) is light cyan.
                                If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Or Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 50 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 50 Then    '端部癖45〜50
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 100 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 100 Then    '50〜100は緑
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))                             '薄水
                                End If
                            ElseIf WallUsageDisplay = 7 Then                            'ｼﾞｮｲﾝﾄNO
                                ' Mode 7 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' The KabeYoso row is column 9 minus 1, so column 9 works as a
                                ' 1-based index into a zero-based table. Only walls whose column-1
                                ' text there contains jnp() are tested further. Every other wall
                                ' is grey.
                                If InStr(KabeYoso(CadData(NO, 9) - 1, 1), jnp()) > 0 Then
                                    ' A wall must also contain one of ivl(), ivm() or ivn() to
                                    ' reach the ratio test. Otherwise it is grey.
                                    If InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivl()) > 0 Or InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivm()) > 0 Or InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivn()) > 0 Then
                                        ' The ratio is column 39 times 1000, divided by the wall
                                        ' length. The length is |dy| for vertical walls, |dx| for
                                        ' horizontal ones, and the truncated Euclidean length
                                        ' otherwise. With column 39 = 2.8, a length of 700 gives
                                        ' 4.0, which is red; 910 gives about 3.08, which is grey.
                                        If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                                            If (Val(CadData(NO, 39)) * 1000 / Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4)))) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                            If (Val(CadData(NO, 39)) * 1000 / Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3)))) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        Else
                                            ' Fix truncates toward zero. For (0,0)-(300,401) the
                                            ' length is about 500.3, which becomes 500.
                                            Dim h As Double = Fix(Math.Sqrt(Math.Pow(Val(CadData(NO, 1)) - Val(CadData(NO, 3)), 2) + Math.Pow(Val(CadData(NO, 2)) - Val(CadData(NO, 4)), 2)))
                                            If (Val(CadData(NO, 39)) * 1000 / h) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        End If
                                    Else
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                    End If
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If

                            ElseIf WallUsageDisplay = 8 Then                            '存在壁判定
                                ' Mode 8 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' Mode 8 counts column 35 or column 36 as set when it is above 0
                                ' and below column 32. Both set gives red, only 35 gives green,
                                ' only 36 gives light cyan, and neither gives grey. With column 32
                                ' = 900, column 35 = 300 and column 36 = 0, the wall is green.
                                If Val(CadData(NO, 35)) > 0 And Val(CadData(NO, 35)) < Val(CadData(NO, 32)) And Val(CadData(NO, 36)) > 0 And Val(CadData(NO, 36)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))                             '赤
                                ElseIf Val(CadData(NO, 35)) > 0 And Val(CadData(NO, 35)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))                             '釣り
                                ElseIf Val(CadData(NO, 36)) > 0 And Val(CadData(NO, 36)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))                             '釣り
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                            ElseIf WallUsageDisplay = 9 Then         '2008/03/12 入力した階高の表示
                                ' Mode 9 whitens the wall first, like the other modes.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                ' Mode 9 compares column 39 with 構造横階高(Kaisu), using a tolerance
                                ' of ±0.0005 and a limit of 3.2. When the floor value exceeds 3.2
                                ' and column 39 is 0 or within the tolerance, the wall is red.
                                ' Otherwise it is light cyan when column 39 alone exceeds 3.2, and
                                ' grey if not. With a floor value of 3.3: 0 or 3.3004 give red,
                                ' 3.25 gives light cyan, 3.0 gives grey.
                                If Val(CadData(NO, 39)) = 0 And 構造横階高(Kaisu) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 39)) >= 構造横階高(Kaisu) - 0.0005 And Val(CadData(NO, 39)) <= 構造横階高(Kaisu) + 0.0005 And 構造横階高(Kaisu) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 39)) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255))) '水色
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If

                            End If

                            ' Every coloured mode of this branch ends here. The chosen colour is
                            ' drawn as the same 150-wide outline as mode 0, but with an 80-wide
                            ' pen.
                            P_Pen00.Width = 80
                            If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                                Rectan.X = Int(Val(CadData(NO, 1)) - 75)
                                Rectan.Y = Int(Math.Min(Val(CadData(NO, 2)), Val(CadData(NO, 4))))
                                Rectan.Width = 150
                                Rectan.Height = Int(Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))))

                                _graphics.DrawRectangle(P_Pen00, Rectan)

                            ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                Rectan.X = Int(Math.Min(Val(CadData(NO, 1)), Val(CadData(NO, 3))))
                                Rectan.Y = Int(Val(CadData(NO, 2)) - 75)
                                Rectan.Width = Int(Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))))
                                Rectan.Height = 150
                                _graphics.DrawRectangle(P_Pen00, Rectan)
                            Else
                                ' This is the same 75-unit perpendicular offset, with all four
                                ' sides drawn.
                                DO_DUMMY1 = Val(CadData(NO, 1)) - Val(CadData(NO, 3))
                                DO_DUMMY2 = Val(CadData(NO, 2)) - Val(CadData(NO, 4))
                                DO_DUMMY3 = 75 / Math.Sqrt(DO_DUMMY1 ^ 2 + DO_DUMMY2 ^ 2)
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                DO_ARRY(5) = Int(DO_DUMMY1 * DO_DUMMY3)
                                DO_ARRY(6) = Int(DO_DUMMY2 * DO_DUMMY3)

                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                            End If

                        End If
                    Else
                        ' Outside TaiShindanKOHO 3, mode 0 draws only an 80-wide centre line
                        ' coloured by column 7. There is no white underlay and no outline.
                        If WallUsageDisplay = 0 Then
                            If Val(CadData(NO, 7)) = 10 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 102)))  'ピンク
                            If Val(CadData(NO, 7)) = 11 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 255, 255)))  '水色
                            If Val(CadData(NO, 7)) = 12 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 204)))  '薄紫
                            If Val(CadData(NO, 7)) = 13 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 102, 50)))  '肌色
                            If Val(CadData(NO, 7)) = 14 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 255, 51)))  '黄緑
                            If Val(CadData(NO, 7)) = 15 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 0, 204)))  'むらさき
                            If Val(CadData(NO, 7)) = 16 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 0)))  '赤茶
                            If Val(CadData(NO, 7)) = 17 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 102, 50)))  '緑
                            If Val(CadData(NO, 7)) = 18 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                            If Val(CadData(NO, 7)) = 19 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            If Val(CadData(NO, 7)) = 20 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(119, 119, 119)))   '薄茶
                            If Val(CadData(NO, 7)) = 50 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 204)))
                            If Val(CadData(NO, 7)) = 51 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 204)))
                            If Val(CadData(NO, 7)) = 52 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                            If Val(CadData(NO, 7)) = 53 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 51, 51)))
                            If Val(CadData(NO, 7)) = 54 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 0)))
                            If Val(CadData(NO, 7)) = 55 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 153, 0)))
                            If Val(CadData(NO, 7)) = 56 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(77, 77, 77)))
                            If Val(CadData(NO, 7)) = 57 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 0)))
                            If Val(CadData(NO, 7)) = 58 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 153, 204)))
                            If Val(CadData(NO, 7)) = 59 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 153, 255)))
                            ' This width applies to whichever column-7 pen was just created.
                            P_Pen00.Width = 80

                            For I = 1 To 4
                                DO_ARRY(I) = Int(Val(CadData(NO, I)))
                            Next I

                            _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                        Else
                            '耐力壁選択表示
                            If WallUsageDisplay = 1 Then
                                ' Modes 1, 2 and 3 here whiten the wall and pick colours exactly
                                ' as in the TaiShindanKOHO 3 branch. They then fall through to the
                                ' 120-wide outline after the mode block.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                If Val(CadData(NO, 16)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                If Val(CadData(NO, 16)) = 21 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                                If Val(CadData(NO, 16)) = 2 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                If Val(CadData(NO, 16)) = 3 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                If Val(CadData(NO, 16)) = 4 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            ElseIf WallUsageDisplay = 2 Then
                                ' Mode 2 uses the same Kaidate and Kaisu test and the same column
                                ' 23 and 26 rules as the earlier branch.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                If (Kaidate = 1 And Kaisu = 2) Or (Kaidate = 2 And Kaisu = 3) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                Else
                                    If Val(CadData(NO, 23)) = 1 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))   '緑
                                    ElseIf Val(CadData(NO, 23)) = 2 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                    ElseIf Val(CadData(NO, 23)) = 3 Then
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))            '赤
                                    End If

                                    If Val(CadData(NO, 26)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                End If
                            ElseIf WallUsageDisplay = 3 Then                '入力階高の高さに色を変える
                                ' Mode 3 uses the same column 9 and column 25 rules as the earlier
                                ' branch.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                If Val(CadData(NO, 9)) > (FloorDisplayNo + 20) And Val(CadData(NO, 25)) = 1 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 9)) > (FloorDisplayNo + 20) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                ElseIf Val(CadData(NO, 25)) = 1 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                            ElseIf WallUsageDisplay = 4 Then
                                ' Modes 4, 6, 7, 8 and 9 draw an 80-wide coloured centre line
                                ' instead of an outline, then jump to GoNext. Of these, only mode
                                ' 4 lays a white line first.
                                P_Pen00 = New Pen(Drawing.Brushes.White)
                                P_Pen00.Width = 160
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))

                                If Val(CadData(NO, 50)) = 6 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 180, 0)))
                                ElseIf Val(CadData(NO, 50)) = 7 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))                              '赤
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                End If
                                ' Here the coloured line covers the centre of the 160-wide white
                                ' line just drawn, leaving a white margin on each side.
                                P_Pen00.Width = 80

                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                                ' The jump leaves the mode block and lands just before its End If,
                                ' so no outline is drawn. DrawWallLabels still runs for this row.
                                GoTo GoNext
                            ElseIf WallUsageDisplay = 6 Then                            '端部判定
                                ' This uses the same projection rules as mode 6 in the other
                                ' branch: exact axis-aligned is grey, under 50 is red, under 100
                                ' is green. There is no underlay here.
                                If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Or Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 50 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 50 Then    '端部癖45〜50
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 100 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 100 Then    '50〜100は緑
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                                End If
                                P_Pen00.Width = 80

                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                                GoTo GoNext
                            ElseIf WallUsageDisplay = 7 Then                            '壁材種表示

                                ' This is the same KabeYoso text test and the same 3.5 ratio as
                                ' mode 7 in the other branch, without a white underlay.
                                If InStr(KabeYoso(CadData(NO, 9) - 1, 1), jnp()) > 0 Then
                                    If InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivl()) > 0 Or InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivm()) > 0 Or InStr(KabeYoso(CadData(NO, 9) - 1, 1), ivn()) > 0 Then
                                        If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                                            If (Val(CadData(NO, 39)) * 1000 / Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4)))) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                            If (Val(CadData(NO, 39)) * 1000 / Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3)))) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        Else
                                            ' Fix truncates the slanted length, exactly as in the
                                            ' other branch.
                                            Dim h As Double = Fix(Math.Sqrt(Math.Pow(Val(CadData(NO, 1)) - Val(CadData(NO, 3)), 2) + Math.Pow(Val(CadData(NO, 2)) - Val(CadData(NO, 4)), 2)))
                                            If (Val(CadData(NO, 39)) * 1000 / h) > 3.5 Then
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                            Else
                                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                            End If
                                        End If
                                    Else
                                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                    End If
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                                ' Every mode 7 wall is drawn here as an 80-wide centre line,
                                ' whichever colour it got.
                                P_Pen00.Width = 80

                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                                GoTo GoNext
                            ElseIf WallUsageDisplay = 8 Then                            '存在壁判定
                                ' These are the same column 35 and 36 tests against column 32 as
                                ' in the other branch.
                                If Val(CadData(NO, 35)) > 0 And Val(CadData(NO, 35)) < Val(CadData(NO, 32)) And Val(CadData(NO, 36)) > 0 And Val(CadData(NO, 36)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))                             '赤
                                ElseIf Val(CadData(NO, 35)) > 0 And Val(CadData(NO, 35)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))                             '釣り
                                ElseIf Val(CadData(NO, 36)) > 0 And Val(CadData(NO, 36)) < Val(CadData(NO, 32)) Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))                             '釣り
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                                P_Pen00.Width = 80

                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                                GoTo GoNext
                            ElseIf WallUsageDisplay = 9 Then         '2008/03/12 入力した階高の表示
                                ' These are the same 3.2 limit and ±0.0005 tolerance rules as in
                                ' the other branch.
                                If Val(CadData(NO, 39)) = 0 And 構造横階高(Kaisu) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 39)) >= 構造横階高(Kaisu) - 0.0005 And Val(CadData(NO, 39)) <= 構造横階高(Kaisu) + 0.0005 And 構造横階高(Kaisu) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                                ElseIf Val(CadData(NO, 39)) > 3.2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255))) '水色
                                Else
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                                End If
                                P_Pen00.Width = 80

                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1), DO_ARRY(2), DO_ARRY(3), DO_ARRY(4))
                                GoTo GoNext
                            End If

                            ' The outline for modes 1 to 3 uses a half-width of 60 and a 40-wide
                            ' pen. A vertical wall at x=1000 gives X 940, Width 120.
                            P_Pen00.Width = 40
                            If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                                ' As above, the rectangle is centred on the wall (±60) and runs
                                ' from the smaller end.
                                Rectan.X = Int(Val(CadData(NO, 1)) - 60)
                                Rectan.Y = Int(Math.Min(Val(CadData(NO, 2)), Val(CadData(NO, 4))))
                                Rectan.Width = 120
                                Rectan.Height = Int(Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))))

                                _graphics.DrawRectangle(P_Pen00, Rectan)

                            ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                Rectan.X = Int(Math.Min(Val(CadData(NO, 1)), Val(CadData(NO, 3))))
                                Rectan.Y = Int(Val(CadData(NO, 2)) - 60)
                                Rectan.Width = Int(Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))))
                                Rectan.Height = 120
                                _graphics.DrawRectangle(P_Pen00, Rectan)
                            Else
                                DO_DUMMY1 = Val(CadData(NO, 1)) - Val(CadData(NO, 3))
                                DO_DUMMY2 = Val(CadData(NO, 2)) - Val(CadData(NO, 4))
                                ' The half-width here is 60. Only the two long sides are drawn,
                                ' with no end caps, unlike the 75-wide outline.
                                DO_DUMMY3 = 60 / Math.Sqrt(DO_DUMMY1 ^ 2 + DO_DUMMY2 ^ 2)
                                For I = 1 To 4
                                    DO_ARRY(I) = Int(Val(CadData(NO, I)))
                                Next I
                                DO_ARRY(5) = Int(DO_DUMMY1 * DO_DUMMY3)
                                DO_ARRY(6) = Int(DO_DUMMY2 * DO_DUMMY3)

                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5))
                                _graphics.DrawLine(P_Pen00, DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                            End If
' This is the landing point for the jumps from modes 4, 6, 7, 8 and 9.
GoNext:
                        End If


                    End If    '下地材以外


                Else
                    ' This branch handles walls with a nonzero column 20. The colour rules mostly
                    ' match the branches above, with a few differences listed below. There is no
                    ' white line here; when column 20 is positive, the underlay came from the
                    ' earlier whitening pass.
                    If WallUsageDisplay = 0 Then
                        If Val(CadData(NO, 7)) = 10 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 102)))  'ピンク
                        If Val(CadData(NO, 7)) = 11 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 255, 255)))  '水色
                        If Val(CadData(NO, 7)) = 12 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 204)))  '薄紫
                        If Val(CadData(NO, 7)) = 13 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 102, 50)))  '肌色
                        If Val(CadData(NO, 7)) = 14 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 255, 51)))  '黄緑
                        If Val(CadData(NO, 7)) = 15 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 0, 204)))  'むらさき
                        If Val(CadData(NO, 7)) = 16 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 0)))  '赤茶
                        If Val(CadData(NO, 7)) = 17 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 102, 50)))  '緑
                        If Val(CadData(NO, 7)) = 18 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                        If Val(CadData(NO, 7)) = 19 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                        If Val(CadData(NO, 7)) = 20 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(119, 119, 119)))   '薄茶
                        If Val(CadData(NO, 7)) = 50 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 0, 204)))
                        If Val(CadData(NO, 7)) = 51 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 204)))
                        If Val(CadData(NO, 7)) = 52 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                        If Val(CadData(NO, 7)) = 53 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 51, 51)))
                        If Val(CadData(NO, 7)) = 54 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 0)))
                        If Val(CadData(NO, 7)) = 55 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(153, 153, 0)))
                        If Val(CadData(NO, 7)) = 56 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(77, 77, 77)))
                        If Val(CadData(NO, 7)) = 57 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 153, 0)))
                        If Val(CadData(NO, 7)) = 58 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(51, 153, 204)))
                        If Val(CadData(NO, 7)) = 59 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(204, 153, 255)))

                    Else
                        '耐力壁選択表示
                        If WallUsageDisplay = 1 Then
                            If Val(CadData(NO, 16)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                            If Val(CadData(NO, 16)) = 21 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                            If Val(CadData(NO, 16)) = 2 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                            ' In this branch, code 3 gives light grey (208) instead of the darker
                            ' grey used above. Mode 2 does the same for column 23 = 2.
                            If Val(CadData(NO, 16)) = 3 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(208, 208, 208)))
                            If Val(CadData(NO, 16)) = 4 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                        ElseIf WallUsageDisplay = 2 Then
                            If (Kaidate = 1 And Kaisu = 2) Or (Kaidate = 2 And Kaisu = 3) Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                            Else
                                If Val(CadData(NO, 23)) = 1 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))   '緑
                                ElseIf Val(CadData(NO, 23)) = 2 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(208, 208, 208)))
                                ElseIf Val(CadData(NO, 23)) = 3 Then
                                    P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))            '赤
                                End If

                                If Val(CadData(NO, 26)) = 1 Then P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                            End If
                        ElseIf WallUsageDisplay = 3 Then                '入力階高の高さに色を変える


                            ' Mode 3 ignores column 25 here. Only column 9 above FloorDisplayNo +
                            ' 20 gives red; anything else gives light grey.
                            If Val(CadData(NO, 9)) > (FloorDisplayNo + 20) Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            Else
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(208, 208, 208)))
                            End If
                        ElseIf WallUsageDisplay = 4 Then

                            ' Mode 4 uses the same column 50 rule as above.
                            If Val(CadData(NO, 50)) = 6 Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 180, 0)))
                            ElseIf Val(CadData(NO, 50)) = 7 Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))                              '赤
                            Else
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                            End If

                        ElseIf WallUsageDisplay = 6 Then

                            ' Mode 6 uses the same projection rules as above.
                            If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Or Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                            ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 50 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 50 Then    '端部癖45〜50
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            ElseIf Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))) < 100 Or Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))) < 100 Then    '50〜100は緑
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 192, 0)))
                            Else
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255)))
                            End If
                        ElseIf WallUsageDisplay = 7 Then                            '壁材種表示
                            ' Modes 7 and 8 make these walls grey without any test.
                            P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))

                        ElseIf WallUsageDisplay = 8 Then                            '存在壁判定
                            P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                        ElseIf WallUsageDisplay = 9 Then         '2008/03/12 入力した階高の表示


                            ' Mode 9 uses the same 3.2 limit and ±0.0005 rules as above.
                            If Val(CadData(NO, 39)) = 0 And 構造横階高(Kaisu) > 3.2 Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            ElseIf Val(CadData(NO, 39)) >= 構造横階高(Kaisu) - 0.0005 And Val(CadData(NO, 39)) <= 構造横階高(Kaisu) + 0.0005 And 構造横階高(Kaisu) > 3.2 Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                            ElseIf Val(CadData(NO, 39)) > 3.2 Then
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(128, 255, 255))) '水色
                            Else
                                P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(100, 100, 100)))
                            End If

                        End If

                    End If

                    ' These walls get a thin 20-wide pen and a 130-wide outline (half-width 65). A
                    ' horizontal wall (0,500)-(900,500) gives X 0, Y 435, Width 900, Height 130.
                    P_Pen00.Width = 20
                    If Val(CadData(NO, 1)) = Val(CadData(NO, 3)) Then
                        Rectan.X = Int(Val(CadData(NO, 1)) - 65)
                        Rectan.Y = Int(Math.Min(Val(CadData(NO, 2)), Val(CadData(NO, 4))))
                        Rectan.Width = 130
                        Rectan.Height = Int(Math.Abs(Val(CadData(NO, 2)) - Val(CadData(NO, 4))))

                        _graphics.DrawRectangle(P_Pen00, Rectan)

                    ElseIf Val(CadData(NO, 2)) = Val(CadData(NO, 4)) Then
                        Rectan.X = Int(Math.Min(Val(CadData(NO, 1)), Val(CadData(NO, 3))))
                        Rectan.Y = Int(Val(CadData(NO, 2)) - 65)
                        Rectan.Width = Int(Math.Abs(Val(CadData(NO, 1)) - Val(CadData(NO, 3))))
                        Rectan.Height = 130
                        _graphics.DrawRectangle(P_Pen00, Rectan)
                    Else
                        DO_DUMMY1 = Val(CadData(NO, 1)) - Val(CadData(NO, 3))
                        DO_DUMMY2 = Val(CadData(NO, 2)) - Val(CadData(NO, 4))
                        ' The half-width is 65, and again only the two long sides are drawn.
                        DO_DUMMY3 = 65 / Math.Sqrt(DO_DUMMY1 ^ 2 + DO_DUMMY2 ^ 2)
                        For I = 1 To 4
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        DO_ARRY(5) = Int(DO_DUMMY1 * DO_DUMMY3)
                        DO_ARRY(6) = Int(DO_DUMMY2 * DO_DUMMY3)

                        _graphics.DrawLine(P_Pen00, DO_ARRY(1) + DO_ARRY(6), DO_ARRY(2) - DO_ARRY(5), DO_ARRY(3) + DO_ARRY(6), DO_ARRY(4) - DO_ARRY(5))
                        _graphics.DrawLine(P_Pen00, DO_ARRY(1) - DO_ARRY(6), DO_ARRY(2) + DO_ARRY(5), DO_ARRY(3) - DO_ARRY(6), DO_ARRY(4) + DO_ARRY(5))
                    End If

                End If

                ' DrawWallLabels reads the row from _rowIndex. It runs for every type-4 wall on
                ' this floor, whichever branch drew it, including walls that jumped to GoNext.
                _rowIndex = NO
                DrawWallLabels()
            End If

        Next NO

        '金物表示

        For NO = 1 To LineCount

            ' This pass runs only after every wall is drawn, so what DrawWallElements paints stays
            ' above all wall outlines. Only type-4 rows with column 7 = 5 are passed to it.
            If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 4 Then

                If Val(CadData(NO, 7)) = 5 Then
                    _rowIndex = NO
                    DrawWallElements()
                End If

            End If

        Next NO


        ' The Then is empty. When the checkbox is ticked on floor 1, the type-8 and type-9 markers
        ' are not drawn; the test below also skips them when TaiShindanKOHO is 3.
        If Check非木造割増1.Checked = True And Kaisu = 1 Then

        Else '2006/12/08耐震診断作業中は表示しない

            If TaiShindanKOHO <> 3 Then
                For NO = 1 To LineCount

                    ' Type-8 rows are not filtered by floor, so their red circles appear on every
                    ' floor.
                    If Val(CadData(NO, 0)) = 8 Then

                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                        For I = 1 To 2
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        ' The circle has radius 250 about (x1, y1). For (1000,2000) its bounding
                        ' box starts at (750,1750) with size 500.
                        _graphics.DrawEllipse(P_Pen00, DO_ARRY(1) - 250, DO_ARRY(2) - 250, 500, 500)

                    End If

                    ' A type-9 row on this floor gets a blue square with sides of 560, centred on
                    ' (x1, y1). For (1000,2000) the corner is (720,1720).
                    If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 9 Then

                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                        For I = 1 To 2
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        _graphics.DrawRectangle(P_Pen00, DO_ARRY(1) - 280, DO_ARRY(2) - 280, 560, 560)

                    End If

                Next NO
            End If
        End If

        '偏心率計算図形表示

        If TaiShindanKOHO = 2 Then
            ' With TaiShindanKOHO 2, type-6 point rows on this floor are drawn. If column 15 or 22
            ' is positive, the point gets a 200-wide square with a 60-wide border and red marks.
            ' Otherwise it gets a plain filled 160-wide square.
            For NO = 1 To LineCount
                If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 6 Then
                    If Val(CadData(NO, 15)) > 0 Or Val(CadData(NO, 22)) > 0 Then
                        ' Column 7 = 5 gets a magenta fill and border. Any other value gets a
                        ' yellow fill with a black border.
                        If Val(CadData(NO, 7)) = 5 Then  '最大点
                            O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(255, 0, 255)))
                            For I = 1 To 2
                                DO_ARRY(I) = Int(Val(CadData(NO, I)))
                            Next I
                            ' The square is centred on the point: for (1000,1000) it spans 900 to
                            ' 1100 on both axes.
                            _graphics.FillRectangle(O_Brush, DO_ARRY(1) - 100, DO_ARRY(2) - 100, 200, 200)
                            P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 255)))
                            P_Pen00.Width = 60
                            ' The border is drawn after the fill, so it stays visible over the
                            ' fill's edge.
                            _graphics.DrawRectangle(P_Pen00, DO_ARRY(1) - 100, DO_ARRY(2) - 100, 200, 200)

                        Else '重心
                            O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(255, 255, 0)))
                            For I = 1 To 2
                                DO_ARRY(I) = Int(Val(CadData(NO, I)))
                            Next I
                            _graphics.FillRectangle(O_Brush, DO_ARRY(1) - 100, DO_ARRY(2) - 100, 200, 200)
                            P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(0, 0, 0)))
                            P_Pen00.Width = 60
                            _graphics.DrawRectangle(P_Pen00, DO_ARRY(1) - 100, DO_ARRY(2) - 100, 200, 200)

                        End If

                        ' The marks use a red 40-wide pen. The first group is drawn when columns
                        ' 15, 16 and 17 are all positive; the second when columns 22, 23 and 24
                        ' are.
                        P_Pen00 = New Pen(ColorTranslator.FromOle(VB.RGB(255, 0, 0)))
                        P_Pen00.Width = 40

                        If Val(CadData(NO, 15)) > 0 And Val(CadData(NO, 16)) > 0 And Val(CadData(NO, 17)) > 0 Then
                            ' Each group is one 400-long line along an edge, 200 from the point,
                            ' plus two 50-unit diagonal strokes pointing inward. For (1000,1000)
                            ' the top line runs (800,800)-(1200,800), with strokes to (850,850)
                            ' and (1150,850).
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) - 200, DO_ARRY(2) - 200, DO_ARRY(1) + 200, DO_ARRY(2) - 200)
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) - 200, DO_ARRY(2) - 200, DO_ARRY(1) - 150, DO_ARRY(2) - 150)
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) + 200, DO_ARRY(2) - 200, DO_ARRY(1) + 150, DO_ARRY(2) - 150)
                        End If

                        ' The second group uses the right edge (x + 200) and shares its top corner
                        ' stroke with the first group.
                        If Val(CadData(NO, 22)) > 0 And Val(CadData(NO, 23)) > 0 And Val(CadData(NO, 24)) > 0 Then
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) + 200, DO_ARRY(2) - 200, DO_ARRY(1) + 200, DO_ARRY(2) + 200)
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) + 200, DO_ARRY(2) - 200, DO_ARRY(1) + 150, DO_ARRY(2) - 150)
                            _graphics.DrawLine(P_Pen00, DO_ARRY(1) + 200, DO_ARRY(2) + 200, DO_ARRY(1) + 150, DO_ARRY(2) + 150)
                        End If


                    Else

                        ' Points without those values are magenta when column 7 is 5 and teal
                        ' otherwise.
                        If Val(CadData(NO, 7)) = 5 Then  '最大点
                            O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(255, 0, 255)))
                        Else
                            O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                        End If

                        For I = 1 To 2
                            DO_ARRY(I) = Int(Val(CadData(NO, I)))
                        Next I
                        ' This square is smaller, 160 wide and centred on the point, and has no
                        ' border.
                        _graphics.FillRectangle(O_Brush, DO_ARRY(1) - 80, DO_ARRY(2) - 80, 160, 160)

                    End If
                End If
            Next NO
        ElseIf TaiShindanKOHO = 1 Then
            ' TaiShindanKOHO 1 draws only the 160-wide squares, with the same colour rule. No
            ' other value of TaiShindanKOHO draws type-6 rows.
            For NO = 1 To LineCount
                If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 6 Then

                    If Val(CadData(NO, 7)) = 5 Then  '重心
                        O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(255, 0, 255)))
                    Else
                        O_Brush = New SolidBrush(ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                    End If
                    For I = 1 To 2
                        DO_ARRY(I) = Int(Val(CadData(NO, I)))
                    Next I
                    ' For a point at (500,500), the square spans 420 to 580.
                    _graphics.FillRectangle(O_Brush, DO_ARRY(1) - 80, DO_ARRY(2) - 80, 160, 160)

                End If
            Next NO
        End If


        ' The brace pass runs only when the menu item is checked and WallUsageDisplay is 0. It
        ' covers type-4 rows on this floor whose Val of column 20 is 0.
        If 筋かい方向表示ToolStripMenuItem.Checked And WallUsageDisplay = 0 Then

            For NO = 1 To LineCount

                If Val(CadData(NO, 8)) = Kaisu And Val(CadData(NO, 0)) = 4 And Val(CadData(NO, 20)) = 0 Then  '2006/11/09下地材以外

                    ' With KanaKeisanCHK 0, every such wall goes straight to the KabeYoso
                    ' column-14 test and is never tallied.
                    If KanaKeisanCHK = 0 Then
                        ' The endpoints and column 12 are passed through SujikaiZusi, because the
                        ' helpers take no arguments.
                        SujikaiZusi(1) = CadData(NO, 1)
                        SujikaiZusi(2) = CadData(NO, 2)
                        SujikaiZusi(3) = CadData(NO, 3)
                        SujikaiZusi(4) = CadData(NO, 4)
                        SujikaiZusi(6) = CadData(NO, 12)
                        ' A column-14 value of 1 calls DrawCenterCircle, 2 calls DrawAngleMarks,
                        ' and any other value draws nothing. Slots 0 and 5 are not refreshed on
                        ' this path.
                        If KabeYoso(Val(CadData(NO, 9)) - 1, 14) = 1 Then
                            DrawCenterCircle()
                        ElseIf KabeYoso(Val(CadData(NO, 9)) - 1, 14) = 2 Then
                            DrawAngleMarks()
                        End If
                    Else
                        ' With KanaKeisanCHK nonzero, walls whose KabeYoso text contains ixm() or
                        ' ixn() take the same helper path. All other walls are tallied and drawn
                        ' by DrawByKind. OrElse skips the second search once the first succeeds.
                        If InStr(KabeYoso(Val(CadData(NO, 9)) - 1, 1), ixm()) <> 0 OrElse InStr(KabeYoso(Val(CadData(NO, 9)) - 1, 1), ixn()) <> 0 Then
                            SujikaiZusi(1) = CadData(NO, 1)
                            SujikaiZusi(2) = CadData(NO, 2)
                            SujikaiZusi(3) = CadData(NO, 3)
                            SujikaiZusi(4) = CadData(NO, 4)
                            SujikaiZusi(6) = CadData(NO, 12)
                            If KabeYoso(Val(CadData(NO, 9)) - 1, 14) = 1 Then
                                DrawCenterCircle()
                            ElseIf KabeYoso(Val(CadData(NO, 9)) - 1, 14) = 2 Then
                                DrawAngleMarks()
                            End If
                        Else
                            ' Tally mapping: column 13 in {1, 4, 7} with column 12 = 1 goes to
                            ' slot 0, and with 12 = 2 to slot 2. Column 13 in {2, 5, 8} goes to
                            ' slot 1 or slot 3 in the same way. Other codes are drawn but not
                            ' counted.
                            If Val(CadData(NO, 13)) = 1 Or Val(CadData(NO, 13)) = 4 Or Val(CadData(NO, 13)) = 7 Then
                                If Val(CadData(NO, 12)) = 1 Then
                                    ' For example, three walls with column 13 = 4 and column 12 =
                                    ' 1 leave KataSujiHonsu(0) at 3.
                                    KataSujiHonsu(0) = KataSujiHonsu(0) + 1
                                ElseIf Val(CadData(NO, 12)) = 2 Then
                                    KataSujiHonsu(2) = KataSujiHonsu(2) + 1
                                End If
                            ElseIf Val(CadData(NO, 13)) = 2 Or Val(CadData(NO, 13)) = 5 Or Val(CadData(NO, 13)) = 8 Then
                                If Val(CadData(NO, 12)) = 1 Then
                                    KataSujiHonsu(1) = KataSujiHonsu(1) + 1
                                ElseIf Val(CadData(NO, 12)) = 2 Then
                                    KataSujiHonsu(3) = KataSujiHonsu(3) + 1
                                End If
                            End If

                            ' DrawByKind takes no arguments, so every SujikaiZusi slot it gets is
                            ' filled first: 0 is 30, 1 to 4 are the endpoints, 5 is column 13, and
                            ' 6 is column 12.
                            SujikaiZusi(0) = 30
                            SujikaiZusi(1) = CadData(NO, 1)
                            SujikaiZusi(2) = CadData(NO, 2)
                            SujikaiZusi(3) = CadData(NO, 3)
                            SujikaiZusi(4) = CadData(NO, 4)
                            SujikaiZusi(5) = CadData(NO, 13)
                            SujikaiZusi(6) = CadData(NO, 12)
                            DrawByKind()  '筋交図作成
                        End If

                    End If
                End If

            Next NO
            ' The labels are written only when KanaKeisanCHK is at least 1, the only case in which
            ' the tally runs. The integer counts are converted to text implicitly under Option
            ' Strict Off.
            If WallUsageDisplay = 0 And KanaKeisanCHK >= 1 Then
                Label筋かい数１.Text = KataSujiHonsu(0)
                Label筋かい数２.Text = KataSujiHonsu(1)
                Label筋かい数３.Text = KataSujiHonsu(2)
                Label筋かい数４.Text = KataSujiHonsu(3)
            End If
        End If

    End Sub

End Class
End Namespace
