' Draws one of three shared DXF entity tables onto the form's _graphics surface, picking the table
' by SharedState.Kaisu (1, 2 or 3). In each row of the chosen table, column 0 is the entity kind:
' 1 for a line, 2 for a circle, 3 for text. Column 6 holds a linetype code for the pen, or the
' string itself for text. Every entity is drawn with one blue pen and brush. Text is drawn under a
' temporary vertical flip that is undone before the next row.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub DrawDxfEntities()

        ' RGB returns an OLE colour value, so FromOle turns it into a Drawing colour; the pen and
        ' brush share it, and both are disposed at the end.
        Dim drawPen As New Pen(ColorTranslator.FromOle(RGB(51, 153, 255)))
        Dim drawBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 153, 255)))
        ' Only indices 1 to 4 are used, so coords(c) holds column c of the current row.
        Dim coords(4) As Integer
        Dim drawFont As Font
        Dim i, c As Integer
        Dim wn1 As Single
        Dim wn2 As Single
        Dim wrk9 As String = ""
        Dim strFormat As System.Drawing.StringFormat
        Dim textSize As System.Drawing.SizeF
        ' Base font size; for example a scaleFactor of 0.08 gives Fix(250 * 0.04 / 0.08) = 125,
        ' while any factor at or below 0.04 keeps 250.
        Dim ps As Integer = 250
        If SharedState.scaleFactor > 0.04 Then
            ps = Fix(ps * 0.04 / SharedState.scaleFactor)
        End If
        drawFont = New Font(Messages.hqg, ps, FontStyle.Regular)
        strFormat = New System.Drawing.StringFormat
        ' Kaisu values other than 1, 2 or 3 draw nothing, but the pen, brush, font and format are
        ' still disposed below.
        If SharedState.Kaisu = 1 Then
            If SharedState.DxfData1count > 0 Then
                For i = 1 To SharedState.DxfData1count
                    ' The pen's dash style carries over between rows, so a row whose column 6 is
                    ' not 0 to 4 keeps the previous row's style; text rows pass their string
                    ' through Val here too, and non-numeric text yields 0 and sets Solid.
                    If Val(SharedState.DxfData1(i, 6)) = 0.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                    If Val(SharedState.DxfData1(i, 6)) = 1.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    If Val(SharedState.DxfData1(i, 6)) = 2.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                    If Val(SharedState.DxfData1(i, 6)) = 3.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                    If Val(SharedState.DxfData1(i, 6)) = 4.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
                    ' Line row: columns 1 to 4 are x1, y1, x2, y2, and Int rounds toward negative
                    ' infinity, so -2.5 becomes -3.
                    If Val(SharedState.DxfData1(i, 0)) = 1.0# Then
                        For c = 1 To 4
                            coords(c) = Int(Val(SharedState.DxfData1(i, c)))
                        Next c
                        _graphics.DrawLine(drawPen, coords(1), coords(2), coords(3), coords(4))
                    ElseIf Val(SharedState.DxfData1(i, 0)) = 2.0# Then
                        For c = 1 To 3
                            coords(c) = Int(Val(SharedState.DxfData1(i, c)))
                        Next c
                        ' Circle row: columns 1 and 2 are the centre and column 3 the radius,
                        ' turned into a bounding box; centre (100, 50) with radius 20 gives the
                        ' box at (80, 30), 40 wide and 40 high.
                        _graphics.DrawEllipse(drawPen, coords(1) - coords(3), coords(2) - coords(3), coords(3) * 2, coords(3) * 2)
                    ElseIf Val(SharedState.DxfData1(i, 0)) = 3.0# Then
                        ' Negates Y in the current transform for the text only; the matching call
                        ' after drawing restores it, because -1 times -1 is 1, so later rows use
                        ' the original transform.
                        _graphics.ScaleTransform(1.0!, -1.0!)
                        ' Column 3 is the text height, scaled like the base size; a height of 10
                        ' at scaleFactor 0.08 gives 5, and a height of 1 gives Fix(0.5) = 0.
                        ps = Int(Val(SharedState.DxfData1(i, 3)))
                        If SharedState.scaleFactor > 0.04 Then
                            ps = Fix(ps * 0.04 / SharedState.scaleFactor)
                        End If
                        ' A Font cannot have a size of zero or less, so the result is clamped to
                        ' 1.
                        If ps < 1 Then ps = 1
                        ' The previous font is released before it is replaced, so only the last
                        ' one is left for the final Dispose.
                        drawFont.Dispose()
                        drawFont = New Font(Messages.hqg, ps, FontStyle.Regular)
                        wrk9 = SharedState.DxfData1(i, 6)
                        For c = 1 To 2
                            coords(c) = Int(Val(SharedState.DxfData1(i, c)))
                        Next c
                        ' MeasureString is given a layout width of 10000, so only very long
                        ' strings would wrap; the height it reports places the text.
                        textSize = _graphics.MeasureString(wrk9, drawFont, 10000, strFormat)
                        wn1 = coords(1)
                        ' In the flipped space a point y maps to -y, and the height is subtracted
                        ' so the text sits just above the given point once flipped back; with y =
                        ' 200 and a measured height of 14, wn2 is -214.
                        wn2 = 0 - coords(2) - Math.Round(textSize.Height, 0)
                        ' Only strings strictly shorter than DxfCharCount are drawn, but the font
                        ' is still created and the text measured for longer ones.
                        If Len(wrk9) < SharedState.DxfCharCount Then
                            _graphics.DrawString(wrk9, drawFont, drawBrush, wn1, wn2)
                        End If
                        ' Undoes the flip from the start of this text row; removing either call
                        ' would leave every later entity mirrored.
                        _graphics.ScaleTransform(1.0!, -1.0!)
                    End If
                Next i
            End If
        ElseIf SharedState.Kaisu = 2 Then
            ' Handles each row exactly as for table 1, reading DxfData2 and its count instead.
            If SharedState.DxfData2count > 0 Then
                For i = 1 To SharedState.DxfData2count
                    If Val(SharedState.DxfData2(i, 6)) = 0.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                    If Val(SharedState.DxfData2(i, 6)) = 1.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    If Val(SharedState.DxfData2(i, 6)) = 2.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                    If Val(SharedState.DxfData2(i, 6)) = 3.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                    If Val(SharedState.DxfData2(i, 6)) = 4.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
                    If Val(SharedState.DxfData2(i, 0)) = 1.0# Then
                        For c = 1 To 4
                            coords(c) = Int(Val(SharedState.DxfData2(i, c)))
                        Next c
                        _graphics.DrawLine(drawPen, coords(1), coords(2), coords(3), coords(4))
                    ElseIf Val(SharedState.DxfData2(i, 0)) = 2.0# Then
                        For c = 1 To 3
                            coords(c) = Int(Val(SharedState.DxfData2(i, c)))
                        Next c
                        _graphics.DrawEllipse(drawPen, coords(1) - coords(3), coords(2) - coords(3), coords(3) * 2, coords(3) * 2)
                    ElseIf Val(SharedState.DxfData2(i, 0)) = 3.0# Then
                        _graphics.ScaleTransform(1.0!, -1.0!)
                        ps = Int(Val(SharedState.DxfData2(i, 3)))
                        If SharedState.scaleFactor > 0.04 Then
                            ps = Fix(ps * 0.04 / SharedState.scaleFactor)
                        End If
                        If ps < 1 Then ps = 1
                        drawFont.Dispose()
                        drawFont = New Font(Messages.hqg, ps, FontStyle.Regular)
                        wrk9 = SharedState.DxfData2(i, 6)
                        For c = 1 To 2
                            coords(c) = Int(Val(SharedState.DxfData2(i, c)))
                        Next c
                        textSize = _graphics.MeasureString(wrk9, drawFont, 10000, strFormat)
                        wn1 = coords(1)
                        wn2 = 0 - coords(2) - Math.Round(textSize.Height, 0)
                        If Len(wrk9) < SharedState.DxfCharCount Then
                            _graphics.DrawString(wrk9, drawFont, drawBrush, wn1, wn2)
                        End If
                        _graphics.ScaleTransform(1.0!, -1.0!)
                    End If
                Next i
            End If
        ElseIf SharedState.Kaisu = 3 Then
            ' Handles each row exactly as for table 1, reading DxfData3 and its count instead.
            If SharedState.DxfData3count > 0 Then
                For i = 1 To SharedState.DxfData3count
                    If Val(SharedState.DxfData3(i, 6)) = 0.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                    If Val(SharedState.DxfData3(i, 6)) = 1.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                    If Val(SharedState.DxfData3(i, 6)) = 2.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                    If Val(SharedState.DxfData3(i, 6)) = 3.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                    If Val(SharedState.DxfData3(i, 6)) = 4.0# Then drawPen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
                    If Val(SharedState.DxfData3(i, 0)) = 1.0# Then
                        For c = 1 To 4
                            coords(c) = Int(Val(SharedState.DxfData3(i, c)))
                        Next c
                        _graphics.DrawLine(drawPen, coords(1), coords(2), coords(3), coords(4))
                    ElseIf Val(SharedState.DxfData3(i, 0)) = 2.0# Then
                        For c = 1 To 3
                            coords(c) = Int(Val(SharedState.DxfData3(i, c)))
                        Next c
                        _graphics.DrawEllipse(drawPen, coords(1) - coords(3), coords(2) - coords(3), coords(3) * 2, coords(3) * 2)
                    ElseIf Val(SharedState.DxfData3(i, 0)) = 3.0# Then
                        _graphics.ScaleTransform(1.0!, -1.0!)
                        ps = Int(Val(SharedState.DxfData3(i, 3)))
                        If SharedState.scaleFactor > 0.04 Then
                            ps = Fix(ps * 0.04 / SharedState.scaleFactor)
                        End If
                        If ps < 1 Then ps = 1
                        drawFont.Dispose()
                        drawFont = New Font(Messages.hqg, ps, FontStyle.Regular)
                        wrk9 = SharedState.DxfData3(i, 6)
                        For c = 1 To 2
                            coords(c) = Int(Val(SharedState.DxfData3(i, c)))
                        Next c
                        textSize = _graphics.MeasureString(wrk9, drawFont, 10000, strFormat)
                        wn1 = coords(1)
                        wn2 = 0 - coords(2) - Math.Round(textSize.Height, 0)
                        If Len(wrk9) < SharedState.DxfCharCount Then
                            _graphics.DrawString(wrk9, drawFont, drawBrush, wn1, wn2)
                        End If
                        _graphics.ScaleTransform(1.0!, -1.0!)
                    End If
                Next i
            End If
        End If
        ' drawFont is now either the base font or the one built for the last text row, since every
        ' earlier one was already disposed.
        drawFont.Dispose()
        strFormat.Dispose()
        drawBrush.Dispose()
        drawPen.Dispose()

    End Sub
End Class
End Namespace
