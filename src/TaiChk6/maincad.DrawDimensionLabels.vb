' Draws outline rectangles, a title and per-row text labels for entry NTori of NanameSinData onto
' _drawGraphics. When NanameSinData(NTori, 0) is 3 it uses the X data (XWidth1, XWidth2 and
' SinData column 1); when it is 4 it uses the Y data (YWidth1, YWidth2 and column 2); any other
' value draws only the title. A nonzero Kaidate adds a second width span, so the middle frame
' widens to cover both spans and a third frame shows the second span alone. Text is drawn between
' paired ScaleTransform(1, -1) calls so it reads upright. Font sizes and offsets are divided by
' scaleFactor so they keep a fixed on-screen size.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Works only on shared state, so _drawGraphics must be a live Graphics before the call. It
    ''' reads NTori, NanameSinData, the width arrays, Kaidate, SinData, scaleFactor, GentenX and the
    ''' menu checks, and it overwrites _canvasWidth, AxisDirection and AxisNameNumber as side
    ''' effects.
    ''' </summary>
    Private Sub DrawDimensionLabels()
        Dim pen36 As New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        Dim myFont As Font

        Dim rect20 As Rectangle

        ' The top frame is a rectangle 100 units high at Y=400, spanning the first width pair
        ' padded by 50 on each side. For example, XWidth1 = (1000, 5000) gives X=950 and
        ' Width=Abs(5050-950)=4100. When both ends of the span are equal, nothing in this block is
        ' drawn.
        If NanameSinData(NTori, 0) = 3 Then
            If XWidth1(0) <> XWidth1(1) Then
                rect20.X = Fix(XWidth1(0) - 50)
                rect20.Y = 400
                rect20.Width = Fix(Math.Abs(XWidth1(1) + 50 - (XWidth1(0) - 50)))
                rect20.Height = 100
                _drawGraphics.DrawRectangle(pen36, rect20)
                ' With Kaidate = 0 there is only one span, so the frame at Y=3000 repeats
                ' XWidth1's extent at height 300.
                If Kaidate = 0 Then
                    rect20.X = Fix(XWidth1(0) - 50)
                    rect20.Y = 3000
                    rect20.Width = Fix(Math.Abs(XWidth1(1) + 50 - (XWidth1(0) - 50)))
                    rect20.Height = 300
                    _drawGraphics.DrawRectangle(pen36, rect20)
                Else
                    If XWidth2(0) <> XWidth2(1) Then
                        ' The four branches pick the outer start and the outer end of the two
                        ' spans, using SakuzuGosa as a tolerance. For example, XWidth1 = (1000,
                        ' 5000), XWidth2 = (0, 4000) and a tolerance of 1 fail the first test,
                        ' since 1000 < 1 is false. The second test holds, so the frame runs from
                        ' X=-50 with Width 5100. If no branch holds, no frame is drawn at Y=3000.
                        If (XWidth1(0) < XWidth2(0) + SakuzuGosa) And (XWidth1(1) > XWidth2(1) - SakuzuGosa) Then
                            rect20.X = Fix(XWidth1(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(XWidth1(1) + 50 - (XWidth1(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (XWidth2(0) < XWidth1(0) + SakuzuGosa) And (XWidth1(1) > XWidth2(1) - SakuzuGosa) Then
                            rect20.X = Fix(XWidth2(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(XWidth1(1) + 50 - (XWidth2(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (XWidth1(0) < XWidth2(0) + SakuzuGosa) And (XWidth2(1) > XWidth1(1) - SakuzuGosa) Then
                            rect20.X = Fix(XWidth1(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(XWidth2(1) + 50 - (XWidth1(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (XWidth2(0) < XWidth1(0) + SakuzuGosa) And (XWidth2(1) > XWidth1(1) - SakuzuGosa) Then
                            rect20.X = Fix(XWidth2(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(XWidth2(1) + 50 - (XWidth2(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        End If
                    Else
                        ' A second span of zero length is ignored, and the frame uses XWidth1
                        ' alone.
                        rect20.X = Fix(XWidth1(0) - 50)
                        rect20.Y = 3000
                        rect20.Width = Fix(Math.Abs(XWidth1(1) + 50 - (XWidth1(0) - 50)))
                        rect20.Height = 300
                        _drawGraphics.DrawRectangle(pen36, rect20)
                    End If
                End If
            End If
        ElseIf NanameSinData(NTori, 0) = 4 Then
            ' Uses the same layout as the X case, with the YWidth values feeding the rectangle's
            ' horizontal position and width.
            If YWidth1(0) <> YWidth1(1) Then
                rect20.X = Fix(YWidth1(0) - 50)
                rect20.Y = 400
                rect20.Width = Fix(Math.Abs(YWidth1(1) + 50 - (YWidth1(0) - 50)))
                rect20.Height = 100
                _drawGraphics.DrawRectangle(pen36, rect20)
                If Kaidate = 0 Then
                    rect20.X = Fix(YWidth1(0) - 50)
                    rect20.Y = 3000
                    rect20.Width = Fix(Math.Abs(YWidth1(1) + 50 - (YWidth1(0) - 50)))
                    rect20.Height = 300
                    _drawGraphics.DrawRectangle(pen36, rect20)
                Else
                    If YWidth2(0) <> YWidth2(1) Then
                        If (YWidth1(0) < YWidth2(0) + SakuzuGosa) And (YWidth1(1) > YWidth2(1) - SakuzuGosa) Then
                            rect20.X = Fix(YWidth1(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(YWidth1(1) + 50 - (YWidth1(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (YWidth2(0) < YWidth1(0) + SakuzuGosa) And (YWidth1(1) > YWidth2(1) - SakuzuGosa) Then
                            rect20.X = Fix(YWidth2(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(YWidth1(1) + 50 - (YWidth2(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (YWidth1(0) < YWidth2(0) + SakuzuGosa) And (YWidth2(1) > YWidth1(1) - SakuzuGosa) Then
                            rect20.X = Fix(YWidth1(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(YWidth2(1) + 50 - (YWidth1(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        ElseIf (YWidth2(0) < YWidth1(0) + SakuzuGosa) And (YWidth2(1) > YWidth1(1) - SakuzuGosa) Then
                            rect20.X = Fix(YWidth2(0) - 50)
                            rect20.Y = 3000
                            rect20.Width = Fix(Math.Abs(YWidth2(1) + 50 - (YWidth2(0) - 50)))
                            rect20.Height = 300
                            _drawGraphics.DrawRectangle(pen36, rect20)
                        End If
                    Else
                        rect20.X = Fix(YWidth1(0) - 50)
                        rect20.Y = 3000
                        rect20.Width = Fix(Math.Abs(YWidth1(1) + 50 - (YWidth1(0) - 50)))
                        rect20.Height = 300
                        _drawGraphics.DrawRectangle(pen36, rect20)
                    End If
                End If
            End If
        End If

        ' The bottom frame at Y=6000 is drawn only when Kaidate is nonzero. It shows the second
        ' span by itself, padded by 50 like the other frames.
        If Kaidate = 0 Then

        ElseIf NanameSinData(NTori, 0) = 3 Then
            If XWidth2(0) <> XWidth2(1) Then
                rect20.X = Fix(XWidth2(0) - 50)
                rect20.Y = 6000
                rect20.Width = Fix(Math.Abs(XWidth2(1) + 50 - (XWidth2(0) - 50)))
                rect20.Height = 300
                _drawGraphics.DrawRectangle(pen36, rect20)
            End If
        ElseIf NanameSinData(NTori, 0) = 4 Then
            If YWidth2(0) <> YWidth2(1) Then
                rect20.X = Fix(YWidth2(0) - 50)
                rect20.Y = 6000
                rect20.Width = Fix(Math.Abs(YWidth2(1) + 50 - (YWidth2(0) - 50)))
                rect20.Height = 300
                _drawGraphics.DrawRectangle(pen36, rect20)
            End If
        End If

        Dim famm As Integer
        Dim famm2 As Integer
        Dim famm3 As Integer
        Dim myBrush As SolidBrush
        Dim sss As String
        sss = ""
        ' Dividing by scaleFactor keeps the text at a fixed on-screen size; for example, a
        ' scaleFactor of 0.1 gives a size of 120. scaleFactor must therefore be nonzero.
        famm = CInt(12 / scaleFactor)
        myFont = New Font(Messages.hqg(), famm, FontStyle.Bold)
        Dim sf As New StringFormat
        myBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 125, 0)))

        Dim sizef As SizeF
        Dim mozi1, mozi2 As Single
        ' _canvasWidth is the panel width in drawing units. famm2 is the left edge of the visible
        ' area, shifted by the GentenX fraction of that width; for example, a width of 8000 with
        ' GentenX 0 gives -4000.
        _canvasWidth = CInt(Int(sub_bord.Width / scaleFactor))
        famm2 = CInt(Int((0 - _canvasWidth) / 2 - _canvasWidth * GentenX))
        famm3 = CInt(Int(_canvasWidth / 2 - _canvasWidth * GentenX))
        ' Flips Y so the string is not drawn mirrored. The matching ScaleTransform(1, -1) below
        ' undoes the flip, and losing either call would leave every later drawing on this Graphics
        ' mirrored.
        _drawGraphics.ScaleTransform(1, -1)
        ' The title joins two message strings around the NTori number.
        sss = Messages.jno() & NTori & Messages.ksn()
        sizef = _drawGraphics.MeasureString(sss, myFont, 5000, sf)
        ' Places the title 30 screen units in from the left edge and 3 units off the axis, both
        ' converted through scaleFactor.
        mozi1 = famm2 + Int(30 / scaleFactor)
        mozi2 = Int(3 / scaleFactor)
        _drawGraphics.DrawString(sss, myFont, myBrush, mozi1, mozi2)
        _drawGraphics.ScaleTransform(1, -1)

        ' Row labels use a smaller 10-unit font. The earlier Font is disposed before its reference
        ' is replaced, so its handle is not left open.
        famm = CInt(Int(10 / scaleFactor))
        myFont.Dispose()
        myFont = New Font(Messages.hqg(), famm, FontStyle.Bold)
        Dim n1 As Integer
        If NanameSinData(NTori, 0) = 3 Then
            ' Reads SinData as 1-based rows up to SinCount. In the X case, only rows whose column
            ' 0 is 1 get a label.
            For n1 = 1 To SinCount
                If Val(SinData(n1, 0)) = 1 Then
                    ' Chooses the label text in priority order: the custom-name menu item first,
                    ' then the default menu item. After those, XAxisLabel 0 gives the same text as
                    ' the default, XAxisLabel 3 gives column 9 alone, and any other value goes
                    ' through JikumeiHenko.
                    If 任意軸名ToolStripMenuItem.Checked Then
                        ' A column-18 value equal to Messages.П() gives an empty label instead of
                        ' that text.
                        If SinData(n1, 18) = Messages.П() Then
                            sss = ""
                        Else
                            sss = SinData(n1, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked Then
                        sss = Messages.ist() & SinData(n1, 9)
                    ElseIf XAxisLabel = 0 Then
                        sss = Messages.ist() & SinData(n1, 9)
                    ElseIf XAxisLabel = 3 Then
                        sss = SinData(n1, 9)
                    Else
                        ' JikumeiHenko works through shared fields: AxisDirection and
                        ' AxisNameNumber must be set before the call, and its result is read back
                        ' from JikuNameHen.
                        AxisDirection = 1
                        AxisNameNumber = SinData(n1, 9)
                        JikumeiHenko()
                        sss = JikuNameHen
                    End If
                    ' State 9 gives green and 2 gives red. Any other state draws the label black.
                    myBrush.Color = Color.Black
                    If Val(SinData(n1, 7)) = 9 Then
                        myBrush.Color = ColorTranslator.FromOle(RGB(0, 125, 0))
                    End If
                    If Val(SinData(n1, 7)) = 2 Then
                        myBrush.Color = ColorTranslator.FromOle(RGB(255, 0, 0))
                    End If
                    _drawGraphics.ScaleTransform(1, -1)
                    sizef = _drawGraphics.MeasureString(sss, myFont, 5000, sf)
                    ' Centres the text on the row's X value from column 1, plus 30. For example, a
                    ' value of 2000 with a measured width of 300 gives 2000 + 30 - 150 = 1880.
                    ' Math.Round with 0 digits rounds a .5 result to the even neighbour.
                    mozi1 = Math.Round((Val(SinData(n1, 1)) + 30 - sizef.Width / 2), 0)
                    mozi2 = Int(3 / scaleFactor)
                    _drawGraphics.DrawString(sss, myFont, myBrush, mozi1, mozi2)
                    _drawGraphics.ScaleTransform(1, -1)
                End If
            Next n1
        ElseIf NanameSinData(NTori, 0) = 4 Then
            For n1 = 1 To SinCount
                ' In the Y case, labels go on rows whose column 0 is 2. They use the
                ' Messages.isu() prefix, set AxisDirection to 2 and take their position from
                ' column 2.
                If Val(SinData(n1, 0)) = 2 Then
                    If 任意軸名ToolStripMenuItem.Checked Then
                        If SinData(n1, 18) = Messages.П() Then
                            sss = ""
                        Else
                            sss = SinData(n1, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked Then
                        sss = Messages.isu() & SinData(n1, 9)
                    ElseIf YAxisLabel = 0 Then
                        sss = Messages.isu() & SinData(n1, 9)
                    ElseIf YAxisLabel = 3 Then
                        sss = SinData(n1, 9)
                    Else
                        AxisDirection = 2
                        AxisNameNumber = SinData(n1, 9)
                        JikumeiHenko()
                        sss = JikuNameHen
                    End If
                    myBrush.Color = Color.Black
                    If Val(SinData(n1, 7)) = 9 Then
                        myBrush.Color = ColorTranslator.FromOle(RGB(0, 125, 0))
                    End If
                    If Val(SinData(n1, 7)) = 2 Then
                        myBrush.Color = ColorTranslator.FromOle(RGB(255, 0, 0))
                    End If
                    _drawGraphics.ScaleTransform(1, -1)
                    sizef = _drawGraphics.MeasureString(sss, myFont, 5000, sf)
                    mozi1 = Math.Round((Val(SinData(n1, 2)) + 30 - sizef.Width / 2), 0)
                    mozi2 = Int(3 / scaleFactor)
                    _drawGraphics.DrawString(sss, myFont, myBrush, mozi1, mozi2)
                    _drawGraphics.ScaleTransform(1, -1)
                End If
            Next n1
        End If

        ' Releases the brush, the second font, the StringFormat and the pen. The first font was
        ' already disposed when it was replaced.
        myBrush.Dispose()
        myFont.Dispose()
        sf.Dispose()
        pen36.Dispose()
    End Sub

End Class
End Namespace
