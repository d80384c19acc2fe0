' Draws grouped CAD line segments for the current SharedState.Kaisu value onto the form's
' _graphics surface, and labels each group at the centre of its bounding box. Rows of
' SharedState.CadData qualify when column 9 equals the group number, column 8 equals Kaisu and
' column 0 equals 13; column 7 picks the colour and column 10 picks the label text from Messages.
' A first pass draws every qualifying group, then a second pass redraws only the rows whose column
' 7 is 5, so those magenta lines and labels sit on top of the blue ones. The running bounding box
' lives in the shared SharedState.WCoordX1/X2/Y1/Y2 fields, which are left holding the box of the
' last group that had a qualifying row.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads only shared state and writes only the four WCoord fields plus pixels on _graphics, so
    ''' _graphics must exist before the call. Every pen, brush, font and format created here is
    ''' disposed before returning, including when no rows qualify.
    ''' </summary>
    Private Sub PaintCadLines()

        ' Only elements 1 to 4 are used: they hold a segment's endpoints (x1, y1, x2, y2), and
        ' later elements 1 and 2 hold the label centre.
        Dim DAta(4) As Integer
        Dim wFont As System.Drawing.Font
        Dim wFSize As Integer
        Dim LC1 As Integer
        Dim LC2 As Integer
        Dim aC1 As Integer
        Dim br As System.Drawing.SolidBrush
        Dim pn As System.Drawing.Pen
        Dim x1 As Single, y1 As Single
        Dim stFormat As System.Drawing.StringFormat
        Dim retSize As SizeF
        Dim StrAns As String = ""
        Dim BtnFlag As Integer

        ' The font size shrinks in inverse proportion to scaleFactor once it passes 0.04, so text
        ' keeps a similar size after scaling. For example, scaleFactor 0.08 gives Fix(500 * 0.04 /
        ' 0.08) = 250, while any scaleFactor of 0.04 or less keeps 500.
        wFSize = 500

        If SharedState.scaleFactor > 0.04 Then
            wFSize = Fix(wFSize * 0.04 / SharedState.scaleFactor)
        End If
        wFont = New System.Drawing.Font(Messages.Font_Name(), wFSize, FontStyle.Bold)
        stFormat = New System.Drawing.StringFormat

        ' This pen and brush are only placeholders. Each qualifying row disposes and replaces
        ' them, and a label is drawn only after at least one replacement.
        pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
        br = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

        ' With no lines or no groups, both passes are skipped and only the disposal at the end
        ' runs.
        If SharedState.LineCount > 0 And SharedState.YukaGoseiCount > 0 Then
            ' Group numbers run from 1 to YukaGoseiCount. Each group gets its own bounding box and
            ' its own label.
            For LC2 = 1 To SharedState.YukaGoseiCount
                ' BtnFlag is 0 until the first qualifying row of this group is found. The row that
                ' turns it to 1 seeds the bounding box, and a nonzero value after the inner loop
                ' means there is something to label.
                BtnFlag = 0
                For LC1 = 1 To SharedState.LineCount

                    ' VB's And evaluates all three tests for every row. A row must belong to group
                    ' LC2 and to the current Kaisu, and its column 0 must be 13.
                    If Val(SharedState.CadData(LC1, 9)) = LC2 And Val(SharedState.CadData(LC1, 8)) = SharedState.Kaisu And Val(SharedState.CadData(LC1, 0)) = 13 Then
                        ' The previous row's pen and brush are released before new ones are made.
                        ' The brush that is left after the last qualifying row also colours the
                        ' group's label.
                        pn.Dispose()
                        br.Dispose()
                        ' Rows with column 7 equal to 5 are drawn in magenta, and all other
                        ' qualifying rows are drawn in blue.
                        If Val(SharedState.CadData(LC1, 7)) = 5 Then
                            pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                            br = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                        Else
                            pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)))
                            br = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)))
                        End If
                        ' The width is in the world units of _graphics. Round caps make joined
                        ' segments meet without gaps at their shared endpoints.
                        pn.Width = 80

                        ' Columns 1 to 4 are parsed with Val and truncated toward negative
                        ' infinity by Int, so a value such as 10.7 draws at 10.
                        For aC1 = 1 To 4
                            DAta(aC1) = Int(Val(SharedState.CadData(LC1, aC1)))
                        Next aC1
                        pn.StartCap = Drawing.Drawing2D.LineCap.Round
                        pn.EndCap = Drawing.Drawing2D.LineCap.Round
                        _graphics.DrawLine(pn, DAta(1), DAta(2), DAta(3), DAta(4))

                        ' The first qualifying row sets the box directly, with each pair sorted so
                        ' that X1/Y1 are the minimums and X2/Y2 the maximums. Later rows only
                        ' widen it. For example, segments (0,0)-(100,50) and (80,200)-(20,10) give
                        ' X 0..100 and Y 0..200.
                        If BtnFlag = 0 Then
                            If Val(SharedState.CadData(LC1, 1)) <= Val(SharedState.CadData(LC1, 3)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 1))
                                SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 3))
                            Else
                                SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 1))
                                SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 3))
                            End If
                            If Val(SharedState.CadData(LC1, 2)) <= Val(SharedState.CadData(LC1, 4)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 2))
                                SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 4))
                            Else
                                SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 2))
                                SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 4))
                            End If
                            BtnFlag = 1
                        Else
                            ' Each endpoint is compared after ordering the segment's own
                            ' coordinates, so only the smaller end can lower a minimum and only
                            ' the larger end can raise a maximum.
                            If Val(SharedState.CadData(LC1, 1)) <= Val(SharedState.CadData(LC1, 3)) Then
                                If SharedState.WCoordX1 > Val(SharedState.CadData(LC1, 1)) Then SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 1))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(LC1, 3)) Then SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 3))
                            Else
                                If SharedState.WCoordX1 > Val(SharedState.CadData(LC1, 3)) Then SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 3))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(LC1, 1)) Then SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 1))
                            End If
                            If Val(SharedState.CadData(LC1, 2)) <= Val(SharedState.CadData(LC1, 4)) Then
                                If SharedState.WCoordY1 > Val(SharedState.CadData(LC1, 2)) Then SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 2))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(LC1, 4)) Then SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 4))
                            Else
                                If SharedState.WCoordY1 > Val(SharedState.CadData(LC1, 4)) Then SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 4))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(LC1, 2)) Then SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 2))
                            End If
                        End If

                        ' Each qualifying row overwrites StrAns, so the group is labelled with the
                        ' text of its last qualifying row. A code outside 1 to 24 leaves StrAns
                        ' unchanged, so the label carries over from an earlier row or group, or
                        ' stays empty at the start.
                        If Val(SharedState.CadData(LC1, 10)) = 1 Then
                            StrAns = Messages.hrYuka1()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 2 Then
                            StrAns = Messages.hrYuka2()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 3 Then
                            StrAns = Messages.hrYuka3()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 4 Then
                            StrAns = Messages.hrYuka4()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 5 Then
                            StrAns = Messages.hrYuka5()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 6 Then
                            StrAns = Messages.hrYuka6()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 7 Then
                            StrAns = Messages.hrYuka7()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 8 Then
                            StrAns = Messages.hrYuka8()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 9 Then
                            StrAns = Messages.hrYuka9()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 10 Then
                            StrAns = Messages.hrYuka10()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 11 Then
                            StrAns = Messages.hrYuka11()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 12 Then
                            StrAns = Messages.hrYuka12()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 13 Then
                            StrAns = Messages.hrYuka13()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 14 Then
                            StrAns = Messages.hrYuka14()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 15 Then
                            StrAns = Messages.hrYuka15()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 16 Then
                            StrAns = Messages.hrYuka16()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 17 Then
                            StrAns = Messages.hrYuka17()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 18 Then
                            StrAns = Messages.hrYuka18()
                        End If
                        ' Code 19 deliberately yields an empty label, so nothing visible is drawn
                        ' for such a group even though the measuring and drawing calls still run.
                        If Val(SharedState.CadData(LC1, 10)) = 19 Then
                            StrAns = ""
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 20 Then
                            StrAns = Messages.hrYuka20()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 21 Then
                            StrAns = Messages.hrYuka21()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 22 Then
                            StrAns = Messages.hrYuka22()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 23 Then
                            StrAns = Messages.hrYuka23()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 24 Then
                            StrAns = Messages.hrYuka24()
                        End If
                    End If
                Next LC1
                ' The label is drawn only when the group drew at least one line, so groups with no
                ' qualifying rows produce no text.
                If BtnFlag <> 0 Then
                    ' This mirrors the Y axis on top of the current transform, so text is laid out
                    ' in the opposite vertical sense to the lines. The y coordinate is negated
                    ' below to land at the same place. The second ScaleTransform(1, -1) after
                    ' DrawString restores the transform, and the two calls must stay paired.
                    _graphics.ScaleTransform(1, -1)
                    ' The font is rebuilt with the same size rule as at the top. The result is
                    ' identical unless scaleFactor changed during the call.
                    wFont.Dispose()

                    wFSize = 500
                    If SharedState.scaleFactor > 0.04 Then
                        wFSize = Fix(wFSize * 0.04 / SharedState.scaleFactor)
                    End If
                    wFont = New System.Drawing.Font(Messages.Font_Name(), wFSize, FontStyle.Bold)

                    ' The label centre is the midpoint of the group's bounding box, truncated by
                    ' Int. For example, X 0..100 and Y 0..200 give the centre (50, 100).
                    DAta(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                    DAta(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                    ' Text is measured against a layout width of 3000 so the box used for centring
                    ' matches how DrawString lays the string out.
                    retSize = _graphics.MeasureString(StrAns, wFont, 3000, stFormat)
                    ' The top-left corner is offset by half the measured size. For a centre of
                    ' (50, 100) and text measuring 400 by 200, x1 = 50 - 200 = -150 and y1 = -100
                    ' - 100 = -200 in the flipped space.
                    x1 = DAta(1) - System.Math.Round(retSize.Width / 2, 0)
                    y1 = -DAta(2) - System.Math.Round(retSize.Height / 2, 0)
                    ' The brush is the one set by the group's last qualifying row, so the label's
                    ' colour matches that row's line colour.
                    _graphics.DrawString(StrAns, wFont, br, x1, y1)

                    _graphics.ScaleTransform(1, -1)
                End If
            Next LC2
            ' The second pass repeats the first, restricted to rows whose column 7 is 5. Because
            ' it runs after every group is painted, magenta lines and labels are never hidden by
            ' blue lines from later groups. Groups with no such rows draw nothing here.
            For LC2 = 1 To SharedState.YukaGoseiCount
                BtnFlag = 0
                For LC1 = 1 To SharedState.LineCount

                    ' The same filter as the first pass, with column 7 = 5 added. The bounding box
                    ' and label here cover only the magenta rows of the group, so the label can
                    ' sit at a different centre than in the first pass.
                    If Val(SharedState.CadData(LC1, 9)) = LC2 And Val(SharedState.CadData(LC1, 8)) = SharedState.Kaisu And Val(SharedState.CadData(LC1, 0)) = 13 And Val(SharedState.CadData(LC1, 7)) = 5 Then


                        ' The colour is fixed to magenta here because the filter already
                        ' guarantees column 7 is 5.
                        pn.Dispose()
                        br.Dispose()
                        pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                        br = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                        pn.Width = 80

                        For aC1 = 1 To 4
                            DAta(aC1) = Int(Val(SharedState.CadData(LC1, aC1)))
                        Next aC1
                        pn.StartCap = Drawing.Drawing2D.LineCap.Round
                        pn.EndCap = Drawing.Drawing2D.LineCap.Round
                        _graphics.DrawLine(pn, DAta(1), DAta(2), DAta(3), DAta(4))

                        ' The box is rebuilt from scratch for this pass. It overwrites the WCoord
                        ' fields left by the first pass.
                        If BtnFlag = 0 Then
                            If Val(SharedState.CadData(LC1, 1)) <= Val(SharedState.CadData(LC1, 3)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 1))
                                SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 3))
                            Else
                                SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 1))
                                SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 3))
                            End If
                            If Val(SharedState.CadData(LC1, 2)) <= Val(SharedState.CadData(LC1, 4)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 2))
                                SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 4))
                            Else
                                SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 2))
                                SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 4))
                            End If
                            BtnFlag = 1
                        Else
                            If Val(SharedState.CadData(LC1, 1)) <= Val(SharedState.CadData(LC1, 3)) Then
                                If SharedState.WCoordX1 > Val(SharedState.CadData(LC1, 1)) Then SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 1))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(LC1, 3)) Then SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 3))
                            Else
                                If SharedState.WCoordX1 > Val(SharedState.CadData(LC1, 3)) Then SharedState.WCoordX1 = Val(SharedState.CadData(LC1, 3))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(LC1, 1)) Then SharedState.WCoordX2 = Val(SharedState.CadData(LC1, 1))
                            End If
                            If Val(SharedState.CadData(LC1, 2)) <= Val(SharedState.CadData(LC1, 4)) Then
                                If SharedState.WCoordY1 > Val(SharedState.CadData(LC1, 2)) Then SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 2))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(LC1, 4)) Then SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 4))
                            Else
                                If SharedState.WCoordY1 > Val(SharedState.CadData(LC1, 4)) Then SharedState.WCoordY1 = Val(SharedState.CadData(LC1, 4))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(LC1, 2)) Then SharedState.WCoordY2 = Val(SharedState.CadData(LC1, 2))
                            End If
                        End If

                        ' Same lookup as in the first pass. StrAns still carries whatever the
                        ' first pass last set, so an unmatched code reuses that text.
                        If Val(SharedState.CadData(LC1, 10)) = 1 Then
                            StrAns = Messages.hrYuka1()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 2 Then
                            StrAns = Messages.hrYuka2()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 3 Then
                            StrAns = Messages.hrYuka3()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 4 Then
                            StrAns = Messages.hrYuka4()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 5 Then
                            StrAns = Messages.hrYuka5()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 6 Then
                            StrAns = Messages.hrYuka6()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 7 Then
                            StrAns = Messages.hrYuka7()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 8 Then
                            StrAns = Messages.hrYuka8()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 9 Then
                            StrAns = Messages.hrYuka9()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 10 Then
                            StrAns = Messages.hrYuka10()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 11 Then
                            StrAns = Messages.hrYuka11()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 12 Then
                            StrAns = Messages.hrYuka12()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 13 Then
                            StrAns = Messages.hrYuka13()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 14 Then
                            StrAns = Messages.hrYuka14()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 15 Then
                            StrAns = Messages.hrYuka15()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 16 Then
                            StrAns = Messages.hrYuka16()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 17 Then
                            StrAns = Messages.hrYuka17()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 18 Then
                            StrAns = Messages.hrYuka18()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 19 Then
                            StrAns = ""
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 20 Then
                            StrAns = Messages.hrYuka20()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 21 Then
                            StrAns = Messages.hrYuka21()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 22 Then
                            StrAns = Messages.hrYuka22()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 23 Then
                            StrAns = Messages.hrYuka23()
                        End If
                        If Val(SharedState.CadData(LC1, 10)) = 24 Then
                            StrAns = Messages.hrYuka24()
                        End If
                    End If
                Next LC1
                ' The Y-axis flip is applied and undone around the label exactly as in the first
                ' pass, so the transform is unchanged when the loop moves to the next group.
                If BtnFlag <> 0 Then
                    _graphics.ScaleTransform(1, -1)
                    wFont.Dispose()

                    wFSize = 500
                    If SharedState.scaleFactor > 0.04 Then
                        wFSize = Fix(wFSize * 0.04 / SharedState.scaleFactor)
                    End If
                    wFont = New System.Drawing.Font(Messages.Font_Name(), wFSize, FontStyle.Bold)

                    ' The centre comes from the magenta-only bounding box.
                    DAta(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                    DAta(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                    retSize = _graphics.MeasureString(StrAns, wFont, 3000, stFormat)
                    x1 = DAta(1) - System.Math.Round(retSize.Width / 2, 0)
                    y1 = -DAta(2) - System.Math.Round(retSize.Height / 2, 0)
                    _graphics.DrawString(StrAns, wFont, br, x1, y1)

                    _graphics.ScaleTransform(1, -1)
                End If
            Next LC2
        End If
        ' These disposals cover the last font, the format, and whichever pen and brush are
        ' current: the placeholders if nothing qualified, otherwise the last replacements.
        wFont.Dispose()
        stFormat.Dispose()
        pn.Dispose()
        br.Dispose()
    End Sub

End Class
End Namespace
