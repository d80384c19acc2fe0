' Draws one CAD row, selected by _rowIndex from SharedState.CadData, onto _graphics in magenta,
' with column 0's code choosing the symbol; code 41 draws nothing. Code 13 scans every row of the
' same group in column 9, draws each of them, marks it in column 7 and grows a bounding box in
' SharedState.WCoord*, then centres one label on that box. Code 4 draws a band or double line and,
' in some modes, end squares, then builds a label from the checked menu item and SharedState
' modes. Before labelling it may stop early on wall length or on the RenkabeChk result, and it
' places the label by the orientation in column 12. Text is drawn inside a ScaleTransform(1, -1)
' flip with negated Y values, and the flip is undone before leaving each text block.
Imports System.Math 'Mathクラスのメソッドを直接使用できるようにする
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes back into shared state as it runs: CadData column 7 for code 13 rows, and WCoord*,
    ''' SumSyahen, RenkabeDATAChk, the W* fields and JokaiChk2 for code 4. Several Exit Sub and GoTo
    ''' paths end the work early, and the Finally block still runs for every one of them.
    ''' </summary>
    Private Sub DrawWallElements()                                        '壁記号プロット

        ' Used only for the axis-aligned band outline of code 4 rows when TaiShindanKOHO is 3.
        Dim RC As Rectangle
        Dim SoubiAngle As Double
        ' Set to 1 once the code 13 scan meets its first matching row, so that row seeds the
        ' bounding box and later rows only widen it.
        Dim i As Integer
        ' z(1)..z(4) hold the truncated endpoints x1, y1, x2, y2 of a row, and z(5), z(6) hold the
        ' perpendicular offset parts for diagonal walls; z(0) is never used.
        Dim z(6) As Integer
        Dim g2 As Object
        ' The label text. Several branches append to it with +, so starting from "" keeps those
        ' concatenations valid when no earlier branch has set it.
        Dim KariKaiko As String = ""
        Dim drawFont As System.Drawing.Font
        ' Font size passed to the Font constructor, recomputed from a base size and
        ' SharedState.scaleFactor each time a font is built.
        Dim Moji13Kazu As Integer
        Dim g4 As Object
        Dim a5 As Object
        Dim a6 As Single
        Dim a7 As Single
        ' Reused for two things: the scale that turns a wall's direction into a fixed-length
        ' perpendicular offset, and later the slope and then the angle of a diagonal label.
        Dim Tan As Double
        Dim k As Object
        Dim cnt1 As Integer
        Dim cnt2 As Integer
        ' Default StringFormat, used only to measure text before placing it.
        Dim drawFormat As New System.Drawing.StringFormat
        Dim drawSize As SizeF
        ' Top-left origin for DrawString, or the pivot point when the label is drawn rotated.
        Dim Xpset As Single
        Dim Ypset As Single
        ' RGB(255,0,255) packs the colour in OLE order, and FromOle turns it back into a Color.
        ' Magenta has equal red and blue, so the byte order does not change it.
        Dim drawBrush As New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))
        Dim drawPen As New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))
        Try

        ' Base size 220 holds while scaleFactor is 0.04 or less. Above that the size shrinks in
        ' proportion: scaleFactor 0.08 gives Fix(220*0.04/0.08) = 110.
        Moji13Kazu = 220
        If SharedState.scaleFactor > 0.04 Then
            Moji13Kazu = Fix(Moji13Kazu * 0.04 / SharedState.scaleFactor)
        End If
        ' Messages.hqg() supplies the font family name. This font stays in use for the code 4
        ' label when the GoTo line4 path skips the reset at line3.
        drawFont = New System.Drawing.Font(Messages.hqg(), Moji13Kazu, FontStyle.Regular)   '文字サイズ指定


        ' Every stroke in this method is solid; only the pen width changes per branch.
        drawPen.DashStyle = Drawing2D.DashStyle.Solid

        '壁連コードは今はプロットしない
        If SharedState.CadData(_rowIndex, 0) = 41 Then

        ElseIf SharedState.CadData(_rowIndex, 0) = 12 Then
            ' Code 12 case: copies the endpoints as integers. Int(Val(...)) truncates toward
            ' negative infinity, so -10.5 becomes -11.
            For cnt2 = 1 To 4
                z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
            Next cnt2
            ' Draws a width-50 line between the ends, then one 150-unit circle at each end.
            drawPen.Width = 50

            _graphics.DrawLine(drawPen, z(1), z(2), z(3), z(4))

            ' The four cases place the circles past each end in the wall's direction. With x1<x2
            ' and y1<y2, the first bounding box starts at (x1-128, y1-97), so its centre is
            ' (x1-53, y1-22), and the second centre is (x2+53, y2+22). When x1 equals x2 or y1
            ' equals y2, no case matches and no circles are drawn.
            If SharedState.CadData(_rowIndex, 1) < SharedState.CadData(_rowIndex, 3) Then
                If SharedState.CadData(_rowIndex, 2) < SharedState.CadData(_rowIndex, 4) Then
                    _graphics.DrawEllipse(drawPen, z(1) - 128, z(2) - 97, 150, 150)
                    _graphics.DrawEllipse(drawPen, z(3) - 22, z(4) - 53, 150, 150)
                ElseIf SharedState.CadData(_rowIndex, 2) > SharedState.CadData(_rowIndex, 4) Then
                    _graphics.DrawEllipse(drawPen, z(1) - 128, z(2) - 53, 150, 150)
                    _graphics.DrawEllipse(drawPen, z(3) - 22, z(4) - 97, 150, 150)
                End If
            ElseIf SharedState.CadData(_rowIndex, 1) > SharedState.CadData(_rowIndex, 3) Then
                If SharedState.CadData(_rowIndex, 2) < SharedState.CadData(_rowIndex, 4) Then
                    _graphics.DrawEllipse(drawPen, z(1) - 22, z(2) - 97, 150, 150)
                    _graphics.DrawEllipse(drawPen, z(3) - 128, z(4) - 53, 150, 150)
                ElseIf SharedState.CadData(_rowIndex, 2) > SharedState.CadData(_rowIndex, 4) Then
                    _graphics.DrawEllipse(drawPen, z(1) - 22, z(2) - 53, 150, 150)
                    _graphics.DrawEllipse(drawPen, z(3) - 128, z(4) - 97, 150, 150)
                End If
            End If

        ElseIf SharedState.CadData(_rowIndex, 0) = 13 Then
            ' Code 13 case: every row with code 13 and the same column 9 value as this row is
            ' drawn here at width 80, including the current row itself.
            drawPen.Width = 80
            i = 0
            ' Uses And, not AndAlso, so both Val comparisons run for every row from 1 to
            ' LineCount.
            For cnt1 = 1 To SharedState.LineCount
                If Val(SharedState.CadData(cnt1, 0)) = 13 And Val(SharedState.CadData(cnt1, 9)) = Val(SharedState.CadData(_rowIndex, 9)) Then
                    ' Writes 5 into column 7 of every matched row, which changes the shared table
                    ' while it is being drawn.
                    SharedState.CadData(cnt1, 7) = 5
                    For cnt2 = 1 To 4
                        z(cnt2) = Int(Val(SharedState.CadData(cnt1, cnt2)))
                    Next cnt2
                    _graphics.DrawLine(drawPen, z(1), z(2), z(3), z(4))
                    ' The first matched row sets WCoordX1/X2 and WCoordY1/Y2 to its own sorted
                    ' ends; later rows only push them outward. For example, rows (0,0)-(1000,0)
                    ' and (1000,0)-(1000,500) give X 0..1000 and Y 0..500.
                    If i = 0 Then
                        If Val(SharedState.CadData(cnt1, 1)) <= Val(SharedState.CadData(cnt1, 3)) Then
                            SharedState.WCoordX1 = Val(SharedState.CadData(cnt1, 1))
                            SharedState.WCoordX2 = Val(SharedState.CadData(cnt1, 3))
                        Else
                            SharedState.WCoordX2 = Val(SharedState.CadData(cnt1, 1))
                            SharedState.WCoordX1 = Val(SharedState.CadData(cnt1, 3))
                        End If
                        If Val(SharedState.CadData(cnt1, 2)) <= Val(SharedState.CadData(cnt1, 4)) Then
                            SharedState.WCoordY1 = Val(SharedState.CadData(cnt1, 2))
                            SharedState.WCoordY2 = Val(SharedState.CadData(cnt1, 4))
                        Else
                            SharedState.WCoordY2 = Val(SharedState.CadData(cnt1, 2))
                            SharedState.WCoordY1 = Val(SharedState.CadData(cnt1, 4))
                        End If
                        i = 1
                    Else
                        ' Each endpoint pair is sorted before comparing, so a row drawn
                        ' right-to-left or top-to-bottom widens the box just as well.
                        If Val(SharedState.CadData(cnt1, 1)) <= Val(SharedState.CadData(cnt1, 3)) Then
                            If SharedState.WCoordX1 > Val(SharedState.CadData(cnt1, 1)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(cnt1, 1))
                            End If
                            If SharedState.WCoordX2 < Val(SharedState.CadData(cnt1, 3)) Then
                                SharedState.WCoordX2 = Val(SharedState.CadData(cnt1, 3))
                            End If
                        Else
                            If SharedState.WCoordX1 > Val(SharedState.CadData(cnt1, 3)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(cnt1, 3))
                            End If
                            If SharedState.WCoordX2 < Val(SharedState.CadData(cnt1, 1)) Then
                                SharedState.WCoordX2 = Val(SharedState.CadData(cnt1, 1))
                            End If
                        End If
                        If Val(SharedState.CadData(cnt1, 2)) <= Val(SharedState.CadData(cnt1, 4)) Then
                            If SharedState.WCoordY1 > Val(SharedState.CadData(cnt1, 2)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(cnt1, 2))
                            End If
                            If SharedState.WCoordY2 < Val(SharedState.CadData(cnt1, 4)) Then
                                SharedState.WCoordY2 = Val(SharedState.CadData(cnt1, 4))
                            End If
                        Else
                            If SharedState.WCoordY1 > Val(SharedState.CadData(cnt1, 4)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(cnt1, 4))
                            End If
                            If SharedState.WCoordY2 < Val(SharedState.CadData(cnt1, 2)) Then
                                SharedState.WCoordY2 = Val(SharedState.CadData(cnt1, 2))
                            End If
                        End If
                    End If

                    ' The label comes from column 10 of each matched row, and later rows overwrite
                    ' earlier ones, so the last matched row with a value from 1 to 22 decides.
                    ' Value 17 clears the text, and any other value leaves the previous text.
                    If Val(SharedState.CadData(cnt1, 10)) = 1 Then
                        KariKaiko = Messages.iqy()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 2 Then
                        KariKaiko = Messages.iqz()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 3 Then
                        KariKaiko = Messages.ira()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 4 Then
                        KariKaiko = Messages.irb()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 5 Then
                        KariKaiko = Messages.irc()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 6 Then
                        KariKaiko = Messages.ird()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 7 Then
                        KariKaiko = Messages.ire()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 8 Then
                        KariKaiko = Messages.irf()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 9 Then
                        KariKaiko = Messages.irg()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 10 Then
                        KariKaiko = Messages.irh()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 11 Then
                        KariKaiko = Messages.iri()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 12 Then
                        KariKaiko = Messages.irj()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 13 Then
                        KariKaiko = Messages.irk()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 14 Then
                        KariKaiko = Messages.qib()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 15 Then
                        KariKaiko = Messages.irl()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 16 Then
                        KariKaiko = Messages.irm()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 17 Then
                        KariKaiko = ""
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 18 Then
                        KariKaiko = Messages.irp()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 19 Then
                        KariKaiko = Messages.irq()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 20 Then
                        KariKaiko = Messages.irr()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 21 Then
                        KariKaiko = Messages.irs()
                    End If
                    If Val(SharedState.CadData(cnt1, 10)) = 22 Then
                        KariKaiko = Messages.irt()
                    End If
                End If
            Next cnt1

            ' The group label uses a larger base of 500, scaled the same way: scaleFactor 0.1
            ' gives Fix(500*0.04/0.1) = 200.
            Moji13Kazu = 500
            If SharedState.scaleFactor > 0.04 Then
                Moji13Kazu = Fix(Moji13Kazu * 0.04 / SharedState.scaleFactor)
            End If
            ' The old font is disposed before the variable is replaced; otherwise its handle would
            ' not be released by the Finally block, which only sees the last font.
            drawFont.Dispose()
            drawFont = New System.Drawing.Font(Messages.ә(), Moji13Kazu, FontStyle.Bold)


            ' The flip turns text upright, which is why every Y below is negated. The second
            ' ScaleTransform(1, -1) after drawing undoes it, and both calls must stay paired.
            _graphics.ScaleTransform(1, -1)
            drawSize = _graphics.MeasureString(KariKaiko, drawFont, 5000, drawFormat)
            ' Centres the text on the box centre. With X 0..1000, Y 0..500 and a 300 by 100 text,
            ' Xpset = 500-150 = 350 and Ypset = -250-50 = -300.
            Xpset = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Math.Round(drawSize.Width / 2, 0)
            Ypset = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Math.Round(drawSize.Height / 2, 0)
            _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
            _graphics.ScaleTransform(1, -1)
            drawFont.Dispose()
            ' A fresh font is made so that the Finally block disposes a live object rather than
            ' one already disposed.
            drawFont = New System.Drawing.Font(Messages.ә(), Moji13Kazu, FontStyle.Regular)

        ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 1 Then
            ' Code 1 case: a plain width-80 line between the two ends, with no label.
            drawPen.Width = 80
            For cnt2 = 1 To 4
                z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
            Next cnt2
            _graphics.DrawLine(drawPen, z(1), z(2), z(3), z(4))

        ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 4 Then
            ' Code 4 case. Column 20 chooses between the band drawn from the wall line itself and
            ' the thin double line used when column 20 is non-zero.
            If SharedState.CadData(_rowIndex, 20) = 0 Then     '柱座標なしの場合

                ' With TaiShindanKOHO 3, the wall is drawn as a 150-wide outline centred on its
                ' line. For example, (1000,0)-(1000,910) gives RC = (925, 0, 150, 910).
                If SharedState.TaiShindanKOHO = 3 Then
                    drawPen.Width = 40
                    If Val(SharedState.CadData(_rowIndex, 1)) = Val(SharedState.CadData(_rowIndex, 3)) Then
                        RC.X = Int(Val(SharedState.CadData(_rowIndex, 1))) - 75
                        RC.Y = Int(Math.Min(Val(SharedState.CadData(_rowIndex, 2)), Val(SharedState.CadData(_rowIndex, 4))))
                        RC.Width = 150
                        RC.Height = Int(Math.Abs(Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))))
                        _graphics.DrawRectangle(drawPen, RC)
                    ElseIf Val(SharedState.CadData(_rowIndex, 2)) = Val(SharedState.CadData(_rowIndex, 4)) Then
                        RC.X = Int(Math.Min(Val(SharedState.CadData(_rowIndex, 1)), Val(SharedState.CadData(_rowIndex, 3))))
                        RC.Y = Int(Val(SharedState.CadData(_rowIndex, 2))) - 75
                        RC.Width = Int(Math.Abs(Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))))
                        RC.Height = 150
                        _graphics.DrawRectangle(drawPen, RC)
                    Else
                        ' Diagonal case: g2 and g4 are the endpoint differences, and Tan =
                        ' 75/length scales them so that (z6, -z5) is a perpendicular of about 75
                        ' units. For example, (0,0)-(3000,4000) gives length 5000, Tan 0.015, z5 =
                        ' -45 and z6 = -60, and (-60, 45) is at right angles to (3000, 4000).
                        g2 = Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))
                        g4 = Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))
                        Tan = 75 / Sqrt(g2 ^ 2 + g4 ^ 2)
                        For cnt2 = 1 To 4
                            z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
                        Next cnt2

                        z(5) = Int(g2 * Tan)
                        z(6) = Int(g4 * Tan)

                        ' These two lines are the long sides, offset both ways from the wall; the
                        ' next two are the end caps that close the outline.
                        _graphics.DrawLine(drawPen, z(1) + z(6), z(2) - z(5), z(3) + z(6), z(4) - z(5))
                        _graphics.DrawLine(drawPen, z(1) - z(6), z(2) + z(5), z(3) - z(6), z(4) + z(5))

                        _graphics.DrawLine(drawPen, z(1) + z(6), z(2) - z(5), z(1) - z(6), z(2) + z(5))
                        _graphics.DrawLine(drawPen, z(3) + z(6), z(4) - z(5), z(3) - z(6), z(4) + z(5))

                    End If
                Else
                    ' Without TaiShindanKOHO 3, only these WallUsageDisplay modes draw a plain
                    ' width-80 line. The branches for modes 1, 2, 3 and 5 draw nothing here.
                    If SharedState.WallUsageDisplay = 0 _
                    Or SharedState.WallUsageDisplay = 4 _
                    Or SharedState.WallUsageDisplay = 7 _
                    Or SharedState.WallUsageDisplay = 8 _
                    Or SharedState.WallUsageDisplay = 9 Then
                        For cnt2 = 1 To 4
                            z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
                        Next cnt2
                        drawPen.Width = 80
                        _graphics.DrawLine(drawPen, z(1), z(2), z(3), z(4))
                    ElseIf SharedState.WallUsageDisplay = 1 _
                              Or SharedState.WallUsageDisplay = 2 _
                              Or SharedState.WallUsageDisplay = 5 Then
                        If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                        ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                        End If
                    ElseIf SharedState.WallUsageDisplay = 3 Then
                        If SharedState.CadData(_rowIndex, 9) > SharedState.FloorDisplayNo + 20 Then
                            If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                            ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                            End If
                        End If
                    End If
                End If
            Else
                ' With column 20 non-zero, two thin width-20 lines run 65 units either side of the
                ' wall, with no end caps.
                drawPen.Width = 20

                For cnt2 = 1 To 4
                    z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
                Next cnt2

                If Val(SharedState.CadData(_rowIndex, 1)) = Val(SharedState.CadData(_rowIndex, 3)) Then
                    _graphics.DrawLine(drawPen, z(1) - 65, z(2), z(3) - 65, z(4))
                    _graphics.DrawLine(drawPen, z(1) + 65, z(2), z(3) + 65, z(4))
                ElseIf Val(SharedState.CadData(_rowIndex, 2)) = Val(SharedState.CadData(_rowIndex, 4)) Then
                    _graphics.DrawLine(drawPen, z(1), z(2) - 65, z(3), z(4) - 65)
                    _graphics.DrawLine(drawPen, z(1), z(2) + 65, z(3), z(4) + 65)
                Else
                    g2 = Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))
                    g4 = Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))
                    ' Same perpendicular-offset method as the outline above, but 65 units long.
                    ' For example, a length of 5000 gives Tan 0.013 and an offset of (-52, 39) for
                    ' (3000,4000).
                    Tan = 65 / Sqrt(g2 ^ 2 + g4 ^ 2)
                    For cnt2 = 1 To 4
                        z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
                    Next cnt2

                    z(5) = Int(g2 * Tan)
                    z(6) = Int(g4 * Tan)
                    _graphics.DrawLine(drawPen, z(1) + z(6), z(2) - z(5), z(3) + z(6), z(4) - z(5))
                    _graphics.DrawLine(drawPen, z(1) - z(6), z(2) + z(5), z(3) - z(6), z(4) + z(5))
                End If
            End If

            ' The endpoints are reloaded because the diagonal branches above may have left other
            ' values in z.
            For cnt2 = 1 To 4
                z(cnt2) = Int(Val(SharedState.CadData(_rowIndex, cnt2)))
            Next cnt2

            ' Below TaiShindanKOHO 3, a filled 160 by 160 square is centred on each endpoint.
            If SharedState.TaiShindanKOHO < 3 Then
                _graphics.FillRectangle(drawBrush, z(1) - 80, z(2) - 80, 160, 160)
                _graphics.FillRectangle(drawBrush, z(3) - 80, z(4) - 80, 160, 160)
            End If

            ' A zero in column 14 means no label is drawn for this wall; the Finally block still
            ' disposes everything.
            If Val(Val(SharedState.CadData(_rowIndex, 14))) = 0 Then Exit Sub

            ' Wall length truncated to whole units, e.g. (0,0)-(600,800) gives 1000.
            SharedState.SumSyahen = Fix(Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2))

            ' The length limit is 899 when Miman900Chk is False and 599 when it is True. A wall
            ' below the limit gets a label only if DFRenkabe is True and the RenkabeChk call
            ' leaves Renkabe True.
            If SharedState.Miman900Chk = False Then    '90に１間未満がなければ
                If SharedState.SumSyahen < 899 Then
                    If SharedState.DFRenkabe = False Then Exit Sub

                    ' RenkabeDATAChk is loaded from this row's columns 0-4, 8 and 12 just before
                    ' RenkabeChk is called, and Renkabe is tested right after.
                    SharedState.RenkabeDATAChk(0) = SharedState.CadData(_rowIndex, 0)
                    SharedState.RenkabeDATAChk(1) = SharedState.CadData(_rowIndex, 1)
                    SharedState.RenkabeDATAChk(2) = SharedState.CadData(_rowIndex, 2)
                    SharedState.RenkabeDATAChk(3) = SharedState.CadData(_rowIndex, 3)
                    SharedState.RenkabeDATAChk(4) = SharedState.CadData(_rowIndex, 4)
                    SharedState.RenkabeDATAChk(5) = SharedState.CadData(_rowIndex, 8)
                    SharedState.RenkabeDATAChk(6) = SharedState.CadData(_rowIndex, 12)

                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then Exit Sub
                End If
            Else                            '90に１間未満があれば
                If SharedState.SumSyahen < 599 Then
                    If SharedState.DFRenkabe = False Then Exit Sub

                    SharedState.RenkabeDATAChk(0) = SharedState.CadData(_rowIndex, 0)
                    SharedState.RenkabeDATAChk(1) = SharedState.CadData(_rowIndex, 1)
                    SharedState.RenkabeDATAChk(2) = SharedState.CadData(_rowIndex, 2)
                    SharedState.RenkabeDATAChk(3) = SharedState.CadData(_rowIndex, 3)
                    SharedState.RenkabeDATAChk(4) = SharedState.CadData(_rowIndex, 4)
                    SharedState.RenkabeDATAChk(5) = SharedState.CadData(_rowIndex, 8)
                    SharedState.RenkabeDATAChk(6) = SharedState.CadData(_rowIndex, 12)
                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then Exit Sub
                End If
            End If

            ' Labels are also suppressed for rows with column 20 above 0 and column 34 equal to 5,
            ' and for WallUsageDisplay 5.
            If Val(SharedState.CadData(_rowIndex, 20)) > 0 Then
                If Val(SharedState.CadData(_rowIndex, 34)) = 5 Then Exit Sub
            End If
            If SharedState.WallUsageDisplay = 5 Then Exit Sub
            ' Branch for the three wall-spec menu items. The ElseIf chain that follows tries the
            ' other menu items in order, and only the first checked one builds the text.
            If 壁仕様接合ToolStripMenuItem.Checked Or 壁仕様ToolStripMenuItem.Checked Or 壁仕様精密窓掃出ToolStripMenuItem.Checked Then
                ' Under TaiShindan 1, column 21 picks the text. The column 62+63 sum is appended,
                ' formatted with Messages.ieo(), only when TairyokuKeisan is 22 and the sum is
                ' positive.
                If SharedState.TaiShindan = 1 And Val(SharedState.CadData(_rowIndex, 20)) >= 1 Then
                    If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then KariKaiko = Messages.ixd()
                    If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then KariKaiko = Messages.ixe()
                    If SharedState.TairyokuKeisan = 22 And (Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63))) > 0 Then
                        KariKaiko = KariKaiko + Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo())
                    End If

                ElseIf SharedState.TaiShindan = 2 And Val(SharedState.CadData(_rowIndex, 20)) >= 1 Then
                    ' Under TaiShindan 2 the sum is appended whenever it is positive. GoTo line4
                    ' then skips the WallUsageDisplay overrides below and the font reset at line3.
                    If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then KariKaiko = Messages.ixd()
                    If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then KariKaiko = Messages.ixe()
                    If (Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63))) > 0 Then
                        KariKaiko = KariKaiko + Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo())
                    End If
                    GoTo line4
                Else

                    ' Otherwise column 9 codes 1 to 40 each map to a fixed text; any other value
                    ' leaves KariKaiko unchanged. This table differs from the column 10 table used
                    ' for code 13 from value 17 onward.
                    If Val(SharedState.CadData(_rowIndex, 9)) = 1 Then
                        KariKaiko = Messages.iqy()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 2 Then
                        KariKaiko = Messages.iqz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 3 Then
                        KariKaiko = Messages.ira()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 4 Then
                        KariKaiko = Messages.irb()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 5 Then
                        KariKaiko = Messages.irc()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 6 Then
                        KariKaiko = Messages.ird()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 7 Then
                        KariKaiko = Messages.ire()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 8 Then
                        KariKaiko = Messages.irf()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 9 Then
                        KariKaiko = Messages.irg()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 10 Then
                        KariKaiko = Messages.irh()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 11 Then
                        KariKaiko = Messages.iri()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 12 Then
                        KariKaiko = Messages.irj()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 13 Then
                        KariKaiko = Messages.irk()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 14 Then
                        KariKaiko = Messages.qib()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 15 Then
                        KariKaiko = Messages.irl()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 16 Then
                        KariKaiko = Messages.irm()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 17 Then
                        KariKaiko = Messages.irn()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 18 Then
                        KariKaiko = Messages.iro()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 19 Then
                        KariKaiko = Messages.iup()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 20 Then
                        KariKaiko = Messages.iuq()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 21 Then
                        KariKaiko = Messages.iur()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 22 Then
                        KariKaiko = Messages.ius()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 23 Then
                        KariKaiko = Messages.iut()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 24 Then
                        KariKaiko = Messages.iuu()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 25 Then
                        KariKaiko = Messages.iuv()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 26 Then
                        KariKaiko = Messages.iuw()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 27 Then
                        KariKaiko = Messages.iux()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 28 Then
                        KariKaiko = Messages.iuy()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 29 Then
                        KariKaiko = Messages.iuz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 30 Then
                        KariKaiko = Messages.iva()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 31 Then
                        KariKaiko = Messages.ivb()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 32 Then
                        KariKaiko = Messages.ivc()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 33 Then
                        KariKaiko = Messages.ivd()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 34 Then
                        KariKaiko = Messages.ive()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 35 Then
                        KariKaiko = Messages.ivf()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 36 Then
                        KariKaiko = Messages.ivg()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 37 Then
                        KariKaiko = Messages.ivh()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 38 Then
                        KariKaiko = Messages.ivi()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 39 Then
                        KariKaiko = Messages.ivj()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 9)) = 40 Then
                        KariKaiko = Messages.ivk()
                    End If
                End If

                ' WallUsageDisplay 1 replaces the text chosen above with one picked by column 16;
                ' a column 16 value outside 1-4 and 21 keeps it. A 1 in column 25 then appends
                ' Messages.ixj().
                If SharedState.WallUsageDisplay = 1 Then
                    If Val(SharedState.CadData(_rowIndex, 16)) = 1 Then
                        KariKaiko = Messages.isz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 16)) = 21 Then
                        KariKaiko = Messages.ixi()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 16)) = 2 Then
                        KariKaiko = Messages.irz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 16)) = 3 Then
                        KariKaiko = Messages.isa()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 16)) = 4 Then
                        KariKaiko = Messages.isb()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 25)) = 1 Then
                        KariKaiko = KariKaiko + Messages.ixj()
                    End If

                ElseIf SharedState.WallUsageDisplay = 2 Then
                    ' Mode 2 does the same from column 23, with column 26 choosing the appended
                    ' suffix.
                    If Val(SharedState.CadData(_rowIndex, 23)) = 1 Then
                        KariKaiko = Messages.isz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 23)) = 2 Then
                        KariKaiko = Messages.irz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 23)) = 3 Then
                        KariKaiko = Messages.isa()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 26)) = 1 Then
                        KariKaiko = KariKaiko + Messages.ixj()
                    End If

                ElseIf SharedState.WallUsageDisplay = 3 Then
                    ' Mode 3 appends rather than replaces. Both conditions (column 9 above
                    ' FloorDisplayNo+20, and column 25 equal to 1) choose ixf, either one alone
                    ' chooses ixg or ixh, and neither adds nothing.
                    If SharedState.CadData(_rowIndex, 9) > SharedState.FloorDisplayNo + 20 And SharedState.CadData(_rowIndex, 25) = 1 Then
                        KariKaiko = KariKaiko + Messages.ixf()
                    ElseIf SharedState.CadData(_rowIndex, 9) > SharedState.FloorDisplayNo + 20 Then
                        KariKaiko = KariKaiko + Messages.ixg()
                    ElseIf SharedState.CadData(_rowIndex, 25) = 1 Then
                        KariKaiko = KariKaiko + Messages.ixh()
                    End If

                ElseIf SharedState.WallUsageDisplay = 4 Then
                    ' Mode 4 picks from column 18 and appends by column 24. The exit at line4
                    ' returns for mode 4 before any text is drawn.
                    If Val(SharedState.CadData(_rowIndex, 18)) = 1 Then
                        KariKaiko = Messages.isz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 18)) = 2 Then
                        KariKaiko = Messages.irz()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 18)) = 3 Then
                        KariKaiko = Messages.isa()
                    End If

                    If Val(SharedState.CadData(_rowIndex, 24)) = 1 Then
                        KariKaiko = KariKaiko + Messages.ixj()
                    End If

                ElseIf SharedState.WallUsageDisplay = 6 Then
                Else
                    ' Remaining modes, with the wall-spec item unchecked. Trim(Str(...)) drops the
                    ' leading space Str adds to non-negative numbers, so the text compares and
                    ' concatenates without it.
                    If SharedState.TaiShindan = 2 And 壁仕様ToolStripMenuItem.Checked = False Then
                        If Trim(Str(SharedState.CadData(_rowIndex, 16))) = Messages.ixk() Then  '仕様が０の場合は名称追記のみ
                            KariKaiko = KariKaiko + Messages.ixl() + Trim(Str(SharedState.CadData(_rowIndex, 21)))
                        Else
                            KariKaiko = KariKaiko + Trim(Str(SharedState.CadData(_rowIndex, 16))) + Trim(Str(SharedState.CadData(_rowIndex, 21)))
                        End If

                        ' Suffix chosen by column 50: 6 and 7 have their own texts, and every
                        ' other value uses Messages.hnq().
                        If Val(SharedState.CadData(_rowIndex, 50)) = 6 Then
                            KariKaiko = KariKaiko + Messages.hno()
                        ElseIf Val(SharedState.CadData(_rowIndex, 50)) = 7 Then
                            KariKaiko = KariKaiko + Messages.hnl()
                        Else
                            KariKaiko = KariKaiko + Messages.hnq()
                        End If

                    ElseIf SharedState.TaiShindan = 1 And 壁仕様ToolStripMenuItem.Checked = False Then
                        ' Under TaiShindan 1, text is added only for rows with column 20 equal to
                        ' 0. The numeric zero test runs before the Messages.ixk() string test, so
                        ' a zero takes WWSetugoNo(Kaisu) first.
                        If Val(SharedState.CadData(_rowIndex, 20)) = 0 Then
                            If Val(SharedState.CadData(_rowIndex, 16)) = 0 Then        '仕様が０の場合は名称追記のみ
                                KariKaiko = KariKaiko + Trim(Str(SharedState.WWSetugoNo(SharedState.Kaisu)))
                            ElseIf Trim(Str(SharedState.CadData(_rowIndex, 16))) = Messages.ixk() Then
                                KariKaiko = KariKaiko + Messages.ixl()
                            Else
                                KariKaiko = KariKaiko + Trim(Str(SharedState.CadData(_rowIndex, 16)))
                            End If
                            ' When column 8 is 1, a row-level value from column 23 is appended,
                            ' falling back to the shared KisoBunRui when column 23 is 0.
                            If Val(SharedState.CadData(_rowIndex, 8)) = 1 Then
                                If Val(SharedState.CadData(_rowIndex, 23)) = 0 Then
                                    KariKaiko = KariKaiko + Trim(Str(SharedState.KisoBunRui))
                                Else
                                    KariKaiko = KariKaiko + Trim(Str(SharedState.CadData(_rowIndex, 23)))
                                End If
                            End If
                        End If
                    End If
                End If


            ElseIf 壁基準ToolStripMenuItem.Checked Then
                If SharedState.CadData(_rowIndex, 20) = 0 Then     '柱座標なしの場合
                    ' Truncates column 14 to one decimal before formatting, so 2.37 shows as 2.3;
                    ' GoTo line3 then resets the font and places the text.
                    KariKaiko = Format(Fix(Val(SharedState.CadData(_rowIndex, 14)) * 10) / 10, Messages.idb())
                    GoTo line3
                End If

                If SharedState.TaiShindan = 1 Then
                    If SharedState.CadData(_rowIndex, 21) = 1 Then
                        KariKaiko = Messages.ipo()
                    End If
                    If SharedState.CadData(_rowIndex, 21) = 2 Then
                        KariKaiko = Messages.iph()
                    End If
                    GoTo line3
                Else
                    ' Wall length in thousandths, capped at 3. Axis-aligned walls keep fractions,
                    ' while diagonal ones truncate the raw length to whole units before dividing.
                    If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                        a6 = Math.Abs((Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / 1000)
                    ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                        a6 = Math.Abs((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) / 1000)
                    Else
                        a6 = Fix(Math.Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2)) / 1000
                    End If

                    If a6 > 3 Then
                        a6 = 3
                    End If
                    ' The coefficient is Fix(40/a6)/100 when column 21 is 1 and Fix(20/a6)/100
                    ' otherwise. It is multiplied by column 14 and truncated to two decimals: a6 =
                    ' 1.82 gives Fix(21.97)/100 = 0.21, and with column 14 = 2.5 the result is
                    ' Fix(52.5)/100 = 0.52.
                    If SharedState.CadData(_rowIndex, 21) = 1 Then               '面材
                        a7 = Fix(40 / a6) / 100
                    Else
                        a7 = Fix(20 / a6) / 100
                    End If
                    a7 = Fix(Val(SharedState.CadData(_rowIndex, 14)) * a7 * 100) / 100
                    KariKaiko = Format(a7, Messages.ieo())
                End If

            ElseIf 壁算定ToolStripMenuItem.Checked Then
                ' Copies this row's fields into the shared W* values. These must be set before the
                ' CheckCadIntersections and KabeTairyokuTeigen calls below, and the reduction
                ' factors read afterwards come from those shared fields.
                SharedState.WWCount = SharedState.CadData(_rowIndex, 8)
                SharedState.WSetugoNo = SharedState.CadData(_rowIndex, 16)
                SharedState.WRekaNo = SharedState.CadData(_rowIndex, 18)
                SharedState.WKaikoHaba = SharedState.CadData(_rowIndex, 20)
                SharedState.WKaikoBetu = SharedState.CadData(_rowIndex, 21)
                SharedState.WKabeTiryoku = SharedState.CadData(_rowIndex, 14)
                SharedState.WHasiraSetugoTa = SharedState.CadData(_rowIndex, 27)

                If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                    ' Same length rule as the branch above: thousandths, capped at 3, with
                    ' diagonal lengths truncated before dividing. The result is kept in a5 for the
                    ' scaling below.
                    SharedState.WKabeNagasa = Math.Abs((Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / 1000)
                ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                    SharedState.WKabeNagasa = Math.Abs((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) / 1000)
                Else
                    SharedState.WKabeNagasa = Fix(Math.Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2)) / 1000
                End If
                If SharedState.WKabeNagasa > 3 Then
                    SharedState.WKabeNagasa = 3
                End If
                a5 = SharedState.WKabeNagasa


                ' A zero in column 23 falls back to the shared KisoBunRui.
                If Val(SharedState.CadData(_rowIndex, 23)) = 0 Then
                    SharedState.WKisoBunRui = SharedState.KisoBunRui
                Else
                    SharedState.WKisoBunRui = SharedState.CadData(_rowIndex, 23)
                End If

                ' With JokaiChk1 set, JokaiChk2 is raised. CheckCadIntersections runs only for
                ' Kaidate 1 rows with column 8 equal to 1, or Kaidate 2 rows with column 8 of 2 or
                ' less.
                If SharedState.JokaiChk1 = True Then
                    SharedState.JokaiChk2 = True
                    If (SharedState.Kaidate = 1 And SharedState.CadData(_rowIndex, 8) = 1) Then
                        CheckCadIntersections()
                    End If
                    If (SharedState.Kaidate = 2 And SharedState.CadData(_rowIndex, 8) <= 2) Then
                        CheckCadIntersections()
                    End If
                Else
                    SharedState.JokaiChk2 = False
                End If
                SharedState.KabeTairyokuTeigen()  '面倍率の頭を選択



                ' g2 starts as column 14 times the capped length, then is cut by WKaikoTeigen only
                ' when that value lies strictly between 0 and 1. It is then multiplied by the
                ' smaller of WSetugoTeigen and WRekaTeigen. For example, 2 × 1.82 = 3.64, × 0.5 =
                ' 1.82, × min(0.8, 0.9) = 1.456.
                If a5 <> 1 Then
                    g2 = SharedState.CadData(_rowIndex, 14) * a5
                Else
                    g2 = SharedState.CadData(_rowIndex, 14)
                End If
                If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then g2 = g2 * SharedState.WKaikoTeigen
                ' Forcing WRekaTeigen to 1 under TaiShindan 1 means only a WSetugoTeigen below 1
                ' can reduce g2 in that mode.
                If SharedState.TaiShindan = 1 Then
                    SharedState.WRekaTeigen = 1
                End If
                If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then
                    g2 = g2 * SharedState.WSetugoTeigen
                Else
                    g2 = g2 * SharedState.WRekaTeigen
                End If

                If SharedState.TaiShindan = 1 Then

                    If SharedState.CadData(_rowIndex, 20) = 0 Then
                        ' Keeps two decimals by truncation. The +0.1 stops a value stored just
                        ' under a cent, such as 144.9999 hundredths, from falling to 144. For
                        ' example, 1.456 becomes Fix(145.7)/100 = 1.45.
                        g2 = (Fix(g2 * 100 + 0.1)) / 100
                        KariKaiko = Format(g2, Messages.ieo())
                        GoTo line3
                    End If

                    ' Rows with column 20 set show a fixed 0.6 (column 21 = 1) or 0.3 (column 21 =
                    ' 2) times the capped length. For example, a5 = 1.82 gives 1.092, then 1.09.
                    ' Any other column 21 value leaves the text empty.
                    If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then
                        If a5 <> 1 Then
                            k = 0.6 * a5
                        Else
                            k = 0.6
                        End If

                        k = (Fix(k * 100 + 0.1)) / 100

                        KariKaiko = Format(k, Messages.ieo())
                    End If

                    If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then
                        If a5 <> 1 Then
                            k = 0.3 * a5
                        Else
                            k = 0.3
                        End If

                        k = (Fix(k * 100 + 0.1)) / 100
                        KariKaiko = Format(k, Messages.ieo())
                    End If

                ElseIf SharedState.TaiShindan = 2 Then
                    ' TaiShindan 2 shows the reduced g2 itself, truncated to two decimals with the
                    ' same +0.1 guard. Any other TaiShindan value leaves the text empty.
                    k = (Fix(g2 * 100 + 0.1)) / 100
                    KariKaiko = Format(k, Messages.ieo())
                End If


            ElseIf 壁倍率ToolStripMenuItem.Checked Then
                If SharedState.CadData(_rowIndex, 20) = 0 Then     '柱座標なしの場合
                    ' Rows with no column 20 value show column 65 as-is, formatted with
                    ' Messages.idb(); the others get text from column 21.
                    KariKaiko = Format(SharedState.CadData(_rowIndex, 65), Messages.idb())
                    GoTo line3
                End If
                If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then
                    KariKaiko = Messages.ixd()
                End If

                If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then
                    KariKaiko = Messages.jqx()
                End If

            ElseIf Ta壁端柱ToolStripMenuItem.Checked Then
                ' Shows column 27 formatted with Messages.idb(). When no menu branch matches,
                ' KariKaiko stays empty and an empty string is still measured and drawn below.
                KariKaiko = Format(SharedState.CadData(_rowIndex, 27), Messages.idb())
            End If

line3:
            drawFont.Dispose()
            Moji13Kazu = 220
            If SharedState.scaleFactor > 0.04 Then
                Moji13Kazu = Fix(Moji13Kazu * 0.04 / SharedState.scaleFactor)
            End If
            drawFont = New System.Drawing.Font(Messages.hqg(), Moji13Kazu, FontStyle.Regular)   '文字サイズ指定


line4:
            ' These display modes draw the wall but never its text.
            If SharedState.WallUsageDisplay = 4 Or SharedState.WallUsageDisplay = 7 Or SharedState.WallUsageDisplay = 8 Or SharedState.WallUsageDisplay = 9 Then Exit Sub

            _graphics.ScaleTransform(1, -1)                       '文字列の大きさを求める
            ' The measurement is taken inside the flip, using the same font, so the size matches
            ' the text drawn next; the layout width limit is 3000.
            drawSize = _graphics.MeasureString(KariKaiko, drawFont, 3000, drawFormat)

            ' Column 12 = 1: the text is centred horizontally on the wall's midpoint. In flipped
            ' coordinates its bottom edge sits 50 units beyond -y2.
            If SharedState.CadData(_rowIndex, 12) = 1 Then
                Xpset = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - drawSize.Width / 2
                Ypset = -Val(SharedState.CadData(_rowIndex, 4)) - 50 - drawSize.Height
                _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
            ElseIf SharedState.CadData(_rowIndex, 12) = 2 Then
                ' Column 12 = 2 with YWallTextDisplayChk: the origin moves to (x2, mid Y) and the
                ' text turns -90 degrees, centred along the wall and 50 units off it. The rotation
                ' and the translation are undone in reverse order so the flip stays intact.
                If SharedState.YWallTextDisplayChk = True Then
                    Xpset = Val(SharedState.CadData(_rowIndex, 3))
                    Ypset = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                    _graphics.TranslateTransform(Xpset, Ypset)
                    _graphics.RotateTransform(-90)
                    _graphics.DrawString(KariKaiko, drawFont, drawBrush, -drawSize.Width / 2, -drawSize.Height - 50)
                    _graphics.RotateTransform(90)
                    _graphics.TranslateTransform(-Xpset, -Ypset)
                Else
                    ' Without rotation, the text ends 50 units short of x2 and is centred on the
                    ' wall's mid Y, shifted a further 30 units.
                    Xpset = Int(Val(SharedState.CadData(_rowIndex, 3)) - 50) - Math.Round(drawSize.Width, 0)
                    Ypset = -Int((Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2) - 30 - Math.Round(drawSize.Height / 2, 0)
                    _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
                End If
            Else
                ' For other orientations with NanameMojiHyojiChk, the label follows the wall's
                ' angle: atan(dy/dx) in degrees, truncated to a tenth. For example,
                ' (0,0)-(1000,1000) gives 45.0, and a zero dx makes the Double division infinite,
                ' so atan returns 90.
                If SharedState.NanameMojiHyojiChk = True Then
                    Tan = (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / (Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1)))
                    Tan = Atan(Tan)
                    SoubiAngle = Fix(Tan * 1800 / PI) / 10

                    ' Angles between -90 and -45 get 180 added, e.g. -60 becomes 120. The angle is
                    ' negated for RotateTransform because the Y axis is flipped.
                    If SoubiAngle < -45 And SoubiAngle > -90 Then
                        SoubiAngle = 180 + SoubiAngle
                    End If

                    Xpset = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                    Ypset = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                    _graphics.TranslateTransform(Xpset, Ypset)
                    _graphics.RotateTransform(-SoubiAngle)
                    _graphics.DrawString(KariKaiko, drawFont, drawBrush, -drawSize.Width / 2, -drawSize.Height - 50)
                    _graphics.RotateTransform(SoubiAngle)
                    _graphics.TranslateTransform(-Xpset, -Ypset)
                ElseIf SharedState.CadData(_rowIndex, 12) = 3 Then
                    If SharedState.CadData(_rowIndex, 2) < SharedState.CadData(_rowIndex, 4) Then
                        Xpset = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - drawSize.Width
                        Ypset = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - drawSize.Height
                        _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
                    Else
                        Xpset = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                        Ypset = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - drawSize.Height
                        _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
                    End If
                ElseIf SharedState.CadData(_rowIndex, 12) = 4 Then
                    Xpset = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - 50 - drawSize.Width
                    Ypset = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - drawSize.Height / 2
                    _graphics.DrawString(KariKaiko, drawFont, drawBrush, Xpset, Ypset)
                End If
            End If

            _graphics.ScaleTransform(1, -1)
            drawFont.Dispose()
            drawFont = New System.Drawing.Font(Messages.ә(), Moji13Kazu, FontStyle.Regular)   '文字サイズ指定

        End If
        Finally
            ' Runs on every exit, including each Exit Sub and any exception. The Nothing check
            ' covers a failure before the first font is created.
            If drawFont IsNot Nothing Then drawFont.Dispose()
            drawBrush.Dispose()
            drawPen.Dispose()
        End Try
    End Sub

End Class
End Namespace
