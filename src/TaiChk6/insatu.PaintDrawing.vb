' Renders one section's drawing data from the shared CadData table onto a Graphics surface, using
' only rows whose column 8 equals _sectionIndex and branching on the kind code in column 0. Rows
' are painted in three passes, so later kinds lie on top of earlier ones: kind 4 lines and kind 6
' points first, then kind 12 lines with circles at both ends, then kind 13 lines grouped by column
' 9. For each kind 13 group, the last pass also grows a bounding box in the shared WCoord fields
' and picks a label from column 10. It then draws that label centred on the box. The color-print
' checkbox switches the pens and brushes between colored and gray or black output.
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns 1 to 4 of a row are read as start X, start Y, end X, end Y and drawn without any
    ''' scaling. Sizes such as the 80-unit pen or the 2500 font are therefore in the same units as
    ''' the data, under whatever transform g already carries.
    ''' </summary>
    Private Sub PaintDrawing(ByVal g As Graphics)
        Dim fnt As System.Drawing.Font
        Dim kx As Integer
        Dim ky As Integer
        Dim kp As Integer
        Dim kq As Integer
        Dim ksize As Single
        ' The pen and brush start black and are replaced inside the passes. Whichever ones are
        ' current at the end are disposed after the loops.
        Dim p As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim b As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ksize = 9
        ' This 9-point regular font is only a placeholder. It is disposed and replaced by a
        ' 2500-point bold font before any label is drawn.
        fnt = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, ksize, System.Drawing.FontStyle.Regular)
        Dim dTax As Single
        Dim dTay As Single
        Dim sf As New StringFormat
        ' Only indices 1 to 4 are used, matching the CadData column numbers, so index 0 stays
        ' unused.
        Dim fX(4) As Single
        ' With no rows nothing is drawn, but the pen, brush and font are still disposed at the
        ' end.
        If StructuralCalc.SharedState.LineCount <> 0 Then
            For kx = 1 To StructuralCalc.SharedState.LineCount
                If StructuralCalc.SharedState.CadData(kx, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(kx, 0) = 4 Then
                    ' The kind 4 pass reuses the same black pen and only widens it.
                    p.Width = 80
                    For kq = 1 To 4
                        fX(kq) = Val(StructuralCalc.SharedState.CadData(kx, kq))
                    Next kq
                    g.DrawLine(p, fX(1), fX(2), fX(3), fX(4))
                    ' Each 160 by 160 square is offset by 80, which centres it on the line's start
                    ' point; the next call does the same for the end point.
                    g.FillRectangle(Brushes.Black, fX(1) - 80, fX(2) - 80, 160, 160)
                    g.FillRectangle(Brushes.Black, fX(3) - 80, fX(4) - 80, 160, 160)

                ElseIf StructuralCalc.SharedState.CadData(kx, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(kx, 0) = 6 Then
                    ' A kind 6 row is a single point, so only columns 1 and 2 are read.
                    For kq = 1 To 2
                        fX(kq) = Val(StructuralCalc.SharedState.CadData(kx, kq))
                    Next kq
                    g.FillRectangle(Brushes.Black, fX(1) - 80, fX(2) - 80, 160, 160)
                End If
            Next kx
            For kx = 1 To StructuralCalc.SharedState.LineCount
                If StructuralCalc.SharedState.CadData(kx, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(kx, 0) = 12 Then
                    ' The pen is disposed and rebuilt for every kind 12 row, so only the pen in
                    ' use when the loops finish is left to the final Dispose.
                    p.Dispose()
                    If Checkカラー印刷.Checked Then
                        p = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(255, 153, 0)))
                    Else
                        p = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(128, 128, 128)))
                    End If
                    p.Width = 50
                    For kq = 1 To 4
                        fX(kq) = Val(StructuralCalc.SharedState.CadData(kx, kq))
                    Next kq
                    g.DrawLine(p, fX(1), fX(2), fX(3), fX(4))
                    ' Each circle is 150 across, so an offset pair sets where its centre sits. For
                    ' a line rising in both X and Y, the first circle's centre is at (x1-53,
                    ' y1-22) and the second's at (x3+53, y3+22), each just beyond its end and
                    ' pushed away from the line. The other three branches mirror these offsets for
                    ' the other directions.
                    If StructuralCalc.SharedState.CadData(kx, 1) < StructuralCalc.SharedState.CadData(kx, 3) And StructuralCalc.SharedState.CadData(kx, 2) < StructuralCalc.SharedState.CadData(kx, 4) Then
                        g.DrawEllipse(p, fX(1) - 128, fX(2) - 97, 150, 150)
                        g.DrawEllipse(p, fX(3) - 22, fX(4) - 53, 150, 150)
                    ElseIf StructuralCalc.SharedState.CadData(kx, 1) < StructuralCalc.SharedState.CadData(kx, 3) And StructuralCalc.SharedState.CadData(kx, 2) > StructuralCalc.SharedState.CadData(kx, 4) Then
                        g.DrawEllipse(p, fX(1) - 128, fX(2) - 53, 150, 150)
                        g.DrawEllipse(p, fX(3) - 22, fX(4) - 97, 150, 150)
                    ElseIf StructuralCalc.SharedState.CadData(kx, 1) > StructuralCalc.SharedState.CadData(kx, 3) And StructuralCalc.SharedState.CadData(kx, 2) < StructuralCalc.SharedState.CadData(kx, 4) Then
                        g.DrawEllipse(p, fX(1) - 22, fX(2) - 97, 150, 150)
                        g.DrawEllipse(p, fX(3) - 128, fX(4) - 53, 150, 150)
                    ElseIf StructuralCalc.SharedState.CadData(kx, 1) > StructuralCalc.SharedState.CadData(kx, 3) And StructuralCalc.SharedState.CadData(kx, 2) > StructuralCalc.SharedState.CadData(kx, 4) Then
                        g.DrawEllipse(p, fX(1) - 22, fX(2) - 53, 150, 150)
                        g.DrawEllipse(p, fX(3) - 128, fX(4) - 97, 150, 150)
                    End If
                End If
            Next kx
            ' Groups are numbered 1 to YukaGoseiCount, and each group's kind 13 rows are found by
            ' matching column 9.
            For ky = 1 To StructuralCalc.SharedState.YukaGoseiCount
                ' kp marks whether the current group has a row yet. It is reset for each group so
                ' every box starts from that group's own first row.
                kp = 0
                For kx = 1 To StructuralCalc.SharedState.LineCount
                    If StructuralCalc.SharedState.CadData(kx, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(kx, 0) = 13 And StructuralCalc.SharedState.CadData(kx, 9) = ky Then
                        ' Both pen and brush are rebuilt for each kind 13 row. The brush color
                        ' chosen here is the one used later to draw the group's label.
                        p.Dispose()
                        b.Dispose()
                        If Checkカラー印刷.Checked Then
                            p = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                            b = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 255)))
                        Else
                            p = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(128, 128, 128)))
                            b = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
                        End If
                        p.Width = 100
                        For kq = 1 To 4
                            fX(kq) = Val(StructuralCalc.SharedState.CadData(kx, kq))
                        Next kq
                        g.DrawLine(p, fX(1), fX(2), fX(3), fX(4))

                        ' The first row of a group seeds the box from its own endpoints, ordered
                        ' so that X1 is at most X2 and Y1 at most Y2.
                        If kp = 0 Then
                            If StructuralCalc.SharedState.CadData(kx, 1) <= StructuralCalc.SharedState.CadData(kx, 3) Then
                                StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(kx, 1)
                                StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(kx, 3)
                            Else
                                StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(kx, 1)
                                StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(kx, 3)
                            End If
                            If StructuralCalc.SharedState.CadData(kx, 2) <= StructuralCalc.SharedState.CadData(kx, 4) Then
                                StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(kx, 2)
                                StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(kx, 4)
                            Else
                                StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(kx, 2)
                                StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(kx, 4)
                            End If
                            kp = 1
                        Else
                            ' Later rows only widen the box: each row's smaller X can lower X1 and
                            ' its larger X can raise X2, and Y is handled the same way. For
                            ' example, a box of X 1000 to 3000 and a row from 4000 back to 500
                            ' gives X 500 to 4000.
                            If StructuralCalc.SharedState.CadData(kx, 1) <= StructuralCalc.SharedState.CadData(kx, 3) Then
                                If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(kx, 1) Then
                                    StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(kx, 1)
                                End If
                                If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(kx, 3) Then
                                    StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(kx, 3)
                                End If
                            Else
                                If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(kx, 3) Then
                                    StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(kx, 3)
                                End If
                                If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(kx, 1) Then
                                    StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(kx, 1)
                                End If
                            End If
                            If StructuralCalc.SharedState.CadData(kx, 2) <= StructuralCalc.SharedState.CadData(kx, 4) Then
                                If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(kx, 2) Then
                                    StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(kx, 2)
                                End If
                                If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(kx, 4) Then
                                    StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(kx, 4)
                                End If
                            Else
                                If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(kx, 4) Then
                                    StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(kx, 4)
                                End If
                                If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(kx, 2) Then
                                    StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(kx, 2)
                                End If
                            End If
                        End If
                        ' The label comes from the row's column 10 code. When a group has several
                        ' rows, the last matching row wins. A code outside 1 to 24 leaves
                        ' _currentText unchanged, so the text from an earlier group or call is
                        ' reused.
                        If StructuralCalc.SharedState.CadData(kx, 10) = 1 Then
                            _currentText = StructuralCalc.Messages.iqy()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 2 Then
                            _currentText = StructuralCalc.Messages.iqz()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 3 Then
                            _currentText = StructuralCalc.Messages.ira()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 4 Then
                            _currentText = StructuralCalc.Messages.irb()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 5 Then
                            _currentText = StructuralCalc.Messages.irc()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 6 Then
                            _currentText = StructuralCalc.Messages.ird()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 7 Then
                            _currentText = StructuralCalc.Messages.ire()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 8 Then
                            _currentText = StructuralCalc.Messages.irf()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 9 Then
                            _currentText = StructuralCalc.Messages.irg()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 10 Then
                            _currentText = StructuralCalc.Messages.irh()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 11 Then
                            _currentText = StructuralCalc.Messages.iri()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 12 Then
                            _currentText = StructuralCalc.Messages.irj()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 13 Then
                            _currentText = StructuralCalc.Messages.irk()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 14 Then
                            _currentText = StructuralCalc.Messages.qib()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 15 Then
                            _currentText = StructuralCalc.Messages.irl()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 16 Then
                            _currentText = StructuralCalc.Messages.irm()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 17 Then
                            _currentText = StructuralCalc.Messages.irn()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 18 Then
                            _currentText = StructuralCalc.Messages.iro()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 19 Then
                            ' Code 19 deliberately yields an empty label, so nothing visible is
                            ' drawn for it.
                            _currentText = ""
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 20 Then
                            _currentText = StructuralCalc.Messages.irp()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 21 Then
                            _currentText = StructuralCalc.Messages.irq()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 22 Then
                            _currentText = StructuralCalc.Messages.irr()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 23 Then
                            _currentText = StructuralCalc.Messages.irs()
                        End If
                        If StructuralCalc.SharedState.CadData(kx, 10) = 24 Then
                            _currentText = StructuralCalc.Messages.irt()
                        End If

                    End If
                Next kx
                ' A group with no kind 13 rows in this section gets no label. Its WCoord values
                ' would otherwise still hold the previous group's box.
                If kp <> 0 Then
                    ' This inverts the Y axis relative to the current transform so the text glyphs
                    ' are drawn the other way up. It must be paired with the ScaleTransform that
                    ' follows the drawing.
                    g.ScaleTransform(1, -1)
                    ksize = 2500
                    fnt.Dispose()
                    fnt = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, ksize, System.Drawing.FontStyle.Bold)
                    ' The label centre is the box midpoint, truncated by Int. For example, X1 1000
                    ' and X2 4001 give 2500.
                    fX(1) = Int((Val(StructuralCalc.SharedState.WCoordX1) + Val(StructuralCalc.SharedState.WCoordX2)) / 2)
                    fX(2) = Int((Val(StructuralCalc.SharedState.WCoordY1) + Val(StructuralCalc.SharedState.WCoordY2)) / 2)
                    ' The 3000 width limits the layout, so a longer label wraps and its measured
                    ' height grows.
                    Dim size As SizeF = g.MeasureString(_currentText, fnt, 3000, sf)
                    ' Half the measured width is subtracted so the text is centred horizontally.
                    ' For a centre of 2500 and a width of 1200, the text starts at 1900.
                    dTax = fX(1) - (Math.Round(size.Width / 2, 0))
                    ' Y is negated because of the flip, so the text lands at the box centre in the
                    ' unflipped coordinates. Half the height is subtracted to centre it
                    ' vertically.
                    dTay = -fX(2) - (Math.Round(size.Height / 2, 0))
                    ' The layout rectangle keeps the 3000 width used for measuring, so the text
                    ' wraps at the same points it was measured with.
                    g.DrawString(_currentText, fnt, b, New RectangleF(dTax, dTay, 3000, size.Height), sf)
                    ' A second identical flip cancels the first. This restores g's transform for
                    ' the next group and for the caller.
                    g.ScaleTransform(1, -1)
                End If
            Next ky
        End If
        ' These dispose whichever pen, brush and font were created last. Earlier instances were
        ' disposed as they were replaced.
        p.Dispose()
        b.Dispose()
        fnt.Dispose()
    End Sub
End Class
End Namespace
