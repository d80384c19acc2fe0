' Draws the dashed grid lines and their labels for the rows of SharedState.SinData onto _graphics.
' DrawScaleOverlay draws lines and labels, and can then redraw one chosen row in magenta.
' DrawAxisLabels draws only the labels, with the same sizing, colour, text and placement rules.
' Both methods call ResetCustomAxisNames first. Both work out the visible board edges in world
' units from main_bord's size, scaleFactor, GentenX and GentenY, and both write the form field
' _boardHeight. Because they draw in the current transform of _graphics, that transform must be
' set before either method is called.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows whose column 0 is 1 or 2 are drawn. A 1 draws a line at the x value in column 1,
    ''' running parallel to y. A 2 draws a line at the y value in column 2, running parallel to x.
    ''' Rows with any other value in column 0 are skipped.
    ''' </summary>
    Private Sub DrawScaleOverlay()

        ResetCustomAxisNames()
        '照準線印字
        Dim axisPos(4) As Integer
        Dim labelFont As System.Drawing.Font
        Dim FontSizeW As Integer
        Dim ix As Integer
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim X1 As Integer
        Dim X2 As Integer
        Dim labelBrush As System.Drawing.SolidBrush
        Dim linePen As System.Drawing.Pen
        Dim textX As Single
        Dim textY As Single
        Dim textFormat As System.Drawing.StringFormat
        Dim textSize As System.Drawing.SizeF
        Dim YXJikumei As String

        Dim customAxisName As String = "&" & vbCrLf & "{"

        ' The font stays at 300 while scaleFactor is at or below 0.04, then shrinks in inverse
        ' proportion. For example, scaleFactor 0.08 gives Fix(300 * 0.04 / 0.08) = 150.
        FontSizeW = 300
        If SharedState.scaleFactor > 0.04 Then
            FontSizeW = Fix(FontSizeW * 0.04 / SharedState.scaleFactor)
        End If
        labelFont = New System.Drawing.Font(Messages.hqg(), FontSizeW, FontStyle.Bold)
        textFormat = New System.Drawing.StringFormat
        ' These are the starting pen and brush colours, used until a row with 9 or 2 in column 7
        ' replaces them.
        linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
        labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

        ' With no rows nothing is drawn, but the font, format, pen and brush created above are
        ' still disposed at the end.
        If SharedState.SinCount <> 0 Then

            ' YXJikumei briefly holds the board width in world units as text, and CDbl turns it
            ' back into a number below. For example, an 800-pixel board at scaleFactor 0.1 gives
            ' "8000". After that the variable is reused for label text.
            YXJikumei = Int(main_bord.Width / SharedState.scaleFactor)
            ' This is written to the form field _boardHeight rather than a local, so the value
            ' stays after the method returns.
            _boardHeight = CInt(Int(main_bord.Height / SharedState.scaleFactor))

            ' The edges are centred on the origin and shifted by GentenX and GentenY as fractions
            ' of the width and height. X subtracts its share while Y adds its share. For example,
            ' width 8000 with GentenX 0.25 gives X1 = -4000 - 2000 = -6000 and X2 = 2000.
            X1 = Int(-CDbl(YXJikumei) / 2 - CDbl(YXJikumei) * SharedState.GentenX)
            X2 = Int(CDbl(YXJikumei) / 2 - CDbl(YXJikumei) * SharedState.GentenX)
            Y2 = CInt(Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY))
            Y1 = CInt(Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY))

            ' The empty branches leave the edges unchanged when ScaleHyoji is 0 to 4 and
            ' scaleFactor is above that value's threshold (0.04, 0.045, 0.05, 0.055 or 0.06).
            ' Every other case, including any ScaleHyoji outside 0 to 4, moves the left and bottom
            ' edges inward.
            If SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04 Then
            ElseIf SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045 Then
            ElseIf SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05 Then
            ElseIf SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055 Then
            ElseIf SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06 Then
            Else
                ' The shift is 45 pixels converted to world units. For example, scaleFactor 0.03
                ' adds Int(45 / 0.03) = 1500 to both X1 and Y1.
                X1 = Int(X1 + 45 / SharedState.scaleFactor)
                Y1 = Int(Y1 + 45 / SharedState.scaleFactor)
            End If

            ' Rows start at index 1, so index 0 of SinData is never drawn here.
            For ix = 1 To SharedState.SinCount

                ' Column 7 chooses the colour: 9 gives green and 2 gives red, and the replaced
                ' object is disposed first. Nothing resets the colour per row, so a later row with
                ' any other value keeps the colour the previous row left.
                If Val(SharedState.SinData(ix, 7)) = 9 Then
                    linePen.Dispose()
                    linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0)))
                End If

                If Val(SharedState.SinData(ix, 7)) = 9 Then
                    labelBrush.Dispose()
                    labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0)))
                End If

                If Val(SharedState.SinData(ix, 7)) = 2 Then
                    linePen.Dispose()
                    linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                End If

                If Val(SharedState.SinData(ix, 7)) = 2 Then
                    labelBrush.Dispose()
                    labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                End If

                ' The dash style and width are set on every pass because a pen newly created above
                ' has neither setting.
                linePen.DashStyle = Drawing2D.DashStyle.Dash
                linePen.Width = 1

                ' The line runs from Y1 + 910 up to Y2, which leaves a gap above the bottom edge
                ' where the label is drawn.
                If Val(SharedState.SinData(ix, 0)) = 1 Then
                    axisPos(1) = CInt(Val(SharedState.SinData(ix, 1)))
                    _graphics.DrawLine(linePen, axisPos(1), Y1 + 910, axisPos(1), Y2)
                    ' When 任意軸名ToolStripMenuItem is checked, the label is column 18 as it stands,
                    ' or empty when it equals Messages.П(). When デフォルトToolStripMenuItem is
                    ' checked, it is Messages.ist() followed by column 9. Otherwise XAxisLabel
                    ' decides: 0 acts like the default, 3 uses column 9 alone, and any other value
                    ' goes through JikumeiHenko.
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        customAxisName = ""
                        customAxisName = SharedState.SinData(ix, 18)
                        If customAxisName = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(ix, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        YXJikumei = Messages.ist() & SharedState.SinData(ix, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            YXJikumei = Messages.ist() & SharedState.SinData(ix, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(ix, 9)
                        Else
                            ' JikumeiHenko reads its input from shared fields and writes its
                            ' result to one. So AxisDirection and AxisNameNumber must be set
                            ' before the call and JikuNameHen read after it. Direction 1 is used
                            ' for column-1 lines and 2 for column-2 lines.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(ix, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    ' Flipping y keeps the text from being drawn mirrored, which is why DrawString
                    ' takes negated world y values. The second ScaleTransform undoes this one, so
                    ' the pair must stay together or all later drawing on _graphics would be
                    ' flipped.
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    ' This centres the label on the line. For example, column 1 = 5000 with a
                    ' measured width of 600 gives textX = 5000 - 300 = 4700.
                    textX = Int(Val(SharedState.SinData(ix, 1))) - System.Math.Round(textSize.Width / 2, 0)
                    ' In world units the text spans from Y1 + 200 to Y1 + 200 + height, so it fits
                    ' in the 910 gap before the line starts when the text is under 710 units tall.
                    textY = -Y1 - System.Math.Round(textSize.Height, 0) - 200
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)

                ElseIf Val(SharedState.SinData(ix, 0)) = 2 Then
                    ' The line starts at X1 + 910, so the label placed at X1 + 100 sits in the
                    ' space before it.
                    axisPos(2) = CInt(Val(SharedState.SinData(ix, 2)))
                    _graphics.DrawLine(linePen, X1 + 910, axisPos(2), X2, axisPos(2))
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        customAxisName = ""
                        customAxisName = SharedState.SinData(ix, 18)
                        If customAxisName = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(ix, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        ' The rules match the column-1 case, but the prefix is Messages.isu() and
                        ' the selector is YAxisLabel.
                        YXJikumei = Messages.isu() & SharedState.SinData(ix, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            YXJikumei = Messages.isu() & SharedState.SinData(ix, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(ix, 9)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(ix, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    textX = X1 + 100
                    ' This centres the text on the line vertically. For example, column 2 = 3000
                    ' with height 240 gives textY = -3000 - 120 = -3120, so the text spans world y
                    ' 3120 down to 2880.
                    textY = -Int(Val(SharedState.SinData(ix, 2))) - System.Math.Round(textSize.Height / 2, 0)
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                End If
            Next ix

            ' When WorkSentakuSyile is 2, WorkStyle is 6 and SinWorkLine is positive, the row
            ' numbered SinWorkLine is drawn again in magenta. Because it comes after the loop, it
            ' is drawn over that row's earlier line and label. SinWorkLine is used directly as a
            ' row index, so it has to lie within the rows of SinData.
            If SharedState.WorkSentakuSyile = 2 And SharedState.WorkStyle = 6 And SharedState.SinWorkLine > 0 Then
                ' The current pen and brush are disposed before the magenta ones replace them, so
                ' the final disposal only has to cover these.
                linePen.Dispose()
                labelBrush.Dispose()
                linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))

                linePen.DashStyle = Drawing2D.DashStyle.Dash
                linePen.Width = 1

                ' This block repeats the loop's drawing for one row. Any change to placement or
                ' label rules in the loop must be copied here and into DrawAxisLabels to keep all
                ' three matching.
                If Val(SharedState.SinData(SharedState.SinWorkLine, 0)) = 1 Then
                    axisPos(1) = CInt(Val(SharedState.SinData(SharedState.SinWorkLine, 1)))
                    _graphics.DrawLine(linePen, axisPos(1), Y1 + 910, axisPos(1), Y2)
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        customAxisName = ""
                        customAxisName = SharedState.SinData(SharedState.SinWorkLine, 18)
                        If customAxisName = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(SharedState.SinWorkLine, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        YXJikumei = Messages.ist() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            YXJikumei = Messages.ist() & SharedState.SinData(SharedState.SinWorkLine, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(SharedState.SinWorkLine, 9)
                        Else
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(SharedState.SinWorkLine, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    textX = Int(Val(SharedState.SinData(SharedState.SinWorkLine, 1))) - System.Math.Round(textSize.Width / 2, 0)
                    textY = -Y1 - System.Math.Round(textSize.Height, 0) - 200
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                ElseIf Val(SharedState.SinData(SharedState.SinWorkLine, 0)) = 2 Then
                    axisPos(2) = CInt(Val(SharedState.SinData(SharedState.SinWorkLine, 2)))
                    _graphics.DrawLine(linePen, X1 + 910, axisPos(2), X2, axisPos(2))
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        customAxisName = ""
                        customAxisName = SharedState.SinData(SharedState.SinWorkLine, 18)
                        If customAxisName = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(SharedState.SinWorkLine, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        YXJikumei = Messages.isu() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            YXJikumei = Messages.isu() & SharedState.SinData(SharedState.SinWorkLine, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(SharedState.SinWorkLine, 9)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(SharedState.SinWorkLine, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    textX = X1 + 100
                    textY = -Int(Val(SharedState.SinData(SharedState.SinWorkLine, 2))) - System.Math.Round(textSize.Height / 2, 0)
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                End If
            End If

        End If

        ' Only the current objects are disposed here; each pen or brush replaced earlier was
        ' disposed at the moment it was replaced.
        labelFont.Dispose()
        textFormat.Dispose()
        linePen.Dispose()
        labelBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the same labels as DrawScaleOverlay at the same positions, but with no lines and no
    ''' SinWorkLine redraw. Labels therefore still follow the 45-pixel edge shift even though no
    ''' line is drawn beside them.
    ''' </summary>
    Private Sub DrawAxisLabels()

        ResetCustomAxisNames()
        Dim labelFont As System.Drawing.Font
        Dim FontSizeW As Integer
        Dim ix As Integer
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim X1 As Integer
        Dim X2 As Integer
        Dim labelBrush As System.Drawing.SolidBrush
        Dim textX As Single
        Dim textY As Single
        Dim textFormat As System.Drawing.StringFormat
        Dim textSize As System.Drawing.SizeF
        Dim YXJikumei As String

        FontSizeW = 300
        If SharedState.scaleFactor > 0.04 Then
            FontSizeW = Fix(FontSizeW * 0.04 / SharedState.scaleFactor)
        End If
        labelFont = New System.Drawing.Font(Messages.hqg(), FontSizeW, FontStyle.Bold)
        textFormat = New System.Drawing.StringFormat
        ' Only a brush is made here, since this method draws no lines.
        labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

        If SharedState.SinCount <> 0 Then


            ' As in DrawScaleOverlay, this holds the width as text for the edge calculation and
            ' also updates the form field _boardHeight.
            YXJikumei = Int(main_bord.Width / SharedState.scaleFactor)
            _boardHeight = CInt(Int(main_bord.Height / SharedState.scaleFactor))

            X1 = Int(-CDbl(YXJikumei) / 2 - CDbl(YXJikumei) * SharedState.GentenX)
            X2 = Int(CDbl(YXJikumei) / 2 - CDbl(YXJikumei) * SharedState.GentenX)
            Y2 = CInt(Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY))
            Y1 = CInt(Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY))

            If SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04 Then
            ElseIf SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045 Then
            ElseIf SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05 Then
            ElseIf SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055 Then
            ElseIf SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06 Then
            Else

                ' The left and bottom edges move inward under the same ScaleHyoji thresholds,
                ' which moves the column-2 labels at X1 + 100 and the column-1 labels above Y1.
                X1 = Int(X1 + 45 / SharedState.scaleFactor)
                Y1 = Int(Y1 + 45 / SharedState.scaleFactor)
            End If

            For ix = 1 To SharedState.SinCount

                ' The colour carries over between rows here too, because the brush is only
                ' replaced for 9 or 2.
                If Val(SharedState.SinData(ix, 7)) = 9 Then
                    labelBrush.Dispose()
                    labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0)))
                End If
                If Val(SharedState.SinData(ix, 7)) = 2 Then
                    labelBrush.Dispose()
                    labelBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                End If

                If Val(SharedState.SinData(ix, 0)) = 1 Then
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        ' Column 18 is compared with Messages.П() directly; a match gives an empty
                        ' label, which is still measured and drawn.
                        If SharedState.SinData(ix, 18) = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(ix, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        YXJikumei = Messages.ist() & SharedState.SinData(ix, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            YXJikumei = Messages.ist() & SharedState.SinData(ix, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(ix, 9)
                        Else
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(ix, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    ' The flip pair must stay balanced here as well, or every later drawing on
                    ' _graphics would be flipped.
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    textX = Int(Val(SharedState.SinData(ix, 1))) - System.Math.Round(textSize.Width / 2, 0)
                    textY = -Y1 - System.Math.Round(textSize.Height, 0) - 200
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                ElseIf Val(SharedState.SinData(ix, 0)) = 2 Then
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.SinData(ix, 18) = Messages.П() Then
                            YXJikumei = ""
                        Else
                            YXJikumei = SharedState.SinData(ix, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        YXJikumei = Messages.isu() & SharedState.SinData(ix, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            YXJikumei = Messages.isu() & SharedState.SinData(ix, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            YXJikumei = SharedState.SinData(ix, 9)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(ix, 9)
                            SharedState.JikumeiHenko()
                            YXJikumei = SharedState.JikuNameHen
                        End If
                    End If
                    _graphics.ScaleTransform(1, -1)
                    textSize = _graphics.MeasureString(YXJikumei, labelFont, 4000, textFormat)
                    ' There is no line here, but the label still sits at X1 + 100, the same place
                    ' as in DrawScaleOverlay.
                    textX = X1 + 100
                    textY = -Int(Val(SharedState.SinData(ix, 2))) - System.Math.Round(textSize.Height / 2, 0)
                    _graphics.DrawString(YXJikumei, labelFont, labelBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                End If
            Next ix

        End If
        ' These are the last objects created or replaced in this method; earlier brushes were
        ' disposed when they were replaced.
        labelFont.Dispose()
        textFormat.Dispose()
        labelBrush.Dispose()
    End Sub

End Class
End Namespace
