' Draws frame outlines and axis labels onto ga for the diagonal axis selected by
' SharedState.NTori, reading only shared state and the print form's check boxes. When
' NanameSinData for that axis is 3 it uses the XWidth1/XWidth2 ranges and the SinData rows whose
' kind is 1. When it is 4 it uses the YWidth1/YWidth2 ranges and the rows whose kind is 2.
' Rectangles go into strips at Y 400, 3000 and 6000, and labels are drawn with the Y axis flipped.
' The transform on ga is then rescaled and translated, so later drawing on ga depends on this
' method having run.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects ga to arrive with a transform already in place, because every coordinate here is in
    ''' drawing units and the ending undoes a (_scale, -_scale) scale.
    ''' </summary>
    Private Sub DrawDiagonalAxisFrameBeams(ByVal ga As Graphics)
        '製品　寸法線
        Dim c As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fc As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fs As Single = 9

        Dim f As Font = New Font(SharedState.InsatuFont, fs, FontStyle.Regular)
        Dim w As Single
        Dim RectWF As Rectangle
        Dim Btm As Single
        Dim sg As New StringFormat
        Dim i As Integer
        Dim z As SizeF
        Dim z2 As String
        Dim pA() As Point = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim q(4) As Single

        z2 = ""
        ' Only axis types 3 and 4 get outlines; any other value skips straight to label drawing,
        ' which also draws nothing for other types.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            '輪郭1
            c.Dispose()
            ' Outline pens are blue for colour printing and black otherwise, 20 units wide, and
            ' are rebuilt before each outline group.
            If Checkカラー印刷.Checked Then
                c = New Pen(Brushes.Blue)
            Else
                c = New Pen(Brushes.Black)
            End If
            c.Width = 20

            ' An empty range (both ends equal) draws no outline at all, including the strip at Y
            ' 3000.
            If SharedState.XWidth1(0) <> SharedState.XWidth1(1) Then
                ' The rectangle runs from index 0 minus 50 to index 1 plus 50. For example, 1000
                ' and 4000 give X 950 and width |950 - 4050| = 3100. The Abs keeps the width
                ' positive, but X is always taken from index 0.
                RectWF.X = CInt(Int(SharedState.XWidth1(0) - 50)) : RectWF.Y = 400
                RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50))))
                RectWF.Height = 100 : ga.DrawRectangle(c, RectWF)
                ' With Kaidate 0 the second strip just repeats the first range. Otherwise it is
                ' widened to cover both the XWidth1 and XWidth2 ranges.
                If SharedState.Kaidate = 0 Then
                    '外形図線ケース
                    RectWF.X = CInt(Int(SharedState.XWidth1(0) - 50)) : RectWF.Y = 3000
                    RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50))))
                    RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                Else
                    If SharedState.XWidth2(0) <> SharedState.XWidth2(1) Then
                        ' The four tests compare the two ranges with SakuzuGosa as a tolerance.
                        ' Each test picks the smaller left end and the larger right end, so the
                        ' strip spans their union. If no test matches, nothing is drawn at Y 3000.
                        If SharedState.XWidth1(0) < SharedState.XWidth2(0) + SharedState.SakuzuGosa And _
                           SharedState.XWidth1(1) > SharedState.XWidth2(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.XWidth1(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.XWidth2(0) < SharedState.XWidth1(0) + SharedState.SakuzuGosa And _
                               SharedState.XWidth1(1) > SharedState.XWidth2(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.XWidth2(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth2(0) - 50 - (SharedState.XWidth1(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.XWidth1(0) < SharedState.XWidth2(0) + SharedState.SakuzuGosa And _
                               SharedState.XWidth2(1) > SharedState.XWidth1(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.XWidth1(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth2(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.XWidth2(0) < SharedState.XWidth1(0) + SharedState.SakuzuGosa And _
                               SharedState.XWidth2(1) > SharedState.XWidth1(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.XWidth2(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth2(0) - 50 - (SharedState.XWidth2(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        End If
                    Else
                        '外形図線ケース
                        RectWF.X = CInt(Int(SharedState.XWidth1(0) - 50)) : RectWF.Y = 3000
                        RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth1(0) - 50 - (SharedState.XWidth1(1) + 50))))
                        RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                    End If
                End If
            End If

        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            '輪郭1
            c.Dispose()
            If Checkカラー印刷.Checked Then
                c = New Pen(Brushes.Blue)
            Else
                c = New Pen(Brushes.Black)
            End If
            c.Width = 20

            ' Mirrors the type 3 outline logic using the Y ranges, with the same 50-unit margins
            ' and strip heights.
            If SharedState.YWidth1(0) <> SharedState.YWidth1(1) Then
                RectWF.X = CInt(Int(SharedState.YWidth1(0) - 50)) : RectWF.Y = 400
                RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50))))
                RectWF.Height = 100 : ga.DrawRectangle(c, RectWF)
                If SharedState.Kaidate = 0 Then
                    '外形図線ケース
                    RectWF.X = CInt(Int(SharedState.YWidth1(0) - 50)) : RectWF.Y = 3000
                    RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50))))
                    RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                Else
                    If SharedState.YWidth2(0) <> SharedState.YWidth2(1) Then
                        ' Same union choice as the X case: left end from whichever range starts
                        ' first, right end from whichever ends last, within SakuzuGosa.
                        If SharedState.YWidth1(0) < SharedState.YWidth2(0) + SharedState.SakuzuGosa And _
                           SharedState.YWidth1(1) > SharedState.YWidth2(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.YWidth1(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.YWidth2(0) < SharedState.YWidth1(0) + SharedState.SakuzuGosa And _
                               SharedState.YWidth1(1) > SharedState.YWidth2(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.YWidth2(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth2(0) - 50 - (SharedState.YWidth1(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.YWidth1(0) < SharedState.YWidth2(0) + SharedState.SakuzuGosa And _
                               SharedState.YWidth2(1) > SharedState.YWidth1(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.YWidth1(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth2(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        ElseIf SharedState.YWidth2(0) < SharedState.YWidth1(0) + SharedState.SakuzuGosa And _
                               SharedState.YWidth2(1) > SharedState.YWidth1(1) - SharedState.SakuzuGosa Then
                            '展開図
                            RectWF.X = CInt(Int(SharedState.YWidth2(0) - 50)) : RectWF.Y = 3000
                            RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth2(0) - 50 - (SharedState.YWidth2(1) + 50))))
                            RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                        End If
                    Else
                        '外形図線ケース
                        RectWF.X = CInt(Int(SharedState.YWidth1(0) - 50)) : RectWF.Y = 3000
                        RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth1(0) - 50 - (SharedState.YWidth1(1) + 50))))
                        RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
                    End If
                End If
            End If
        End If


        ' The empty first branch means the third strip at Y 6000 exists only when Kaidate is
        ' nonzero. It outlines the second range on its own.
        If SharedState.Kaidate = 0 Then
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            '輪郭2
            c.Dispose()
            If Checkカラー印刷.Checked Then
                c = New Pen(Brushes.Blue)
            Else
                c = New Pen(Brushes.Black)
            End If
            c.Width = 20

            If SharedState.XWidth2(0) <> SharedState.XWidth2(1) Then
                RectWF.X = CInt(Int(SharedState.XWidth2(0) - 50)) : RectWF.Y = 6000
                RectWF.Width = CInt(Int(Math.Abs(SharedState.XWidth2(0) - 50 - (SharedState.XWidth2(1) + 50))))
                RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
            End If
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            '輪郭2
            c.Dispose()
            If Checkカラー印刷.Checked Then
                c = New Pen(Brushes.Blue)
            Else
                c = New Pen(Brushes.Black)
            End If
            c.Width = 20

            If SharedState.YWidth2(0) <> SharedState.YWidth2(1) Then
                RectWF.X = CInt(Int(SharedState.YWidth2(0) - 50)) : RectWF.Y = 6000
                RectWF.Width = CInt(Int(Math.Abs(SharedState.YWidth2(0) - 50 - (SharedState.YWidth2(1) + 50))))
                RectWF.Height = 300 : ga.DrawRectangle(c, RectWF)
            End If
        End If

        ' Labels use a size of 1000 units, matching the drawing scale rather than the size 9 used
        ' for the first font. The family is picked by comparing the current print font with a
        ' fixed name.
        fs = 1000
        f.Dispose()
        If SharedState.InsatuFont = Messages.ә() Then
            f = New Font(Messages.hqg(), fs, FontStyle.Regular)
        Else
            f = New Font(Messages.idx(), fs, FontStyle.Regular)
        End If

        ga.ScaleTransform(1, -1)
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            For i = 1 To SharedState.SinCount
                ' Only rows of kind 1 are labelled for a type 3 axis, and rows are read from index
                ' 1 through SinCount.
                If SharedState.SinData(i, 0) = 1 Then
                    '変換軸の時カラー入れる
                    fc.Dispose()
                    ' With colour printing, rows whose column 7 is 9 are green, 2 is red, and
                    ' anything else stays black.
                    If Checkカラー印刷.Checked Then
                        fc = New SolidBrush(Color.Black)
                        If SharedState.SinData(i, 7) = 9 Then
                            fc.Dispose()
                            fc = New SolidBrush(ColorTranslator.FromOle(RGB(0, 125, 0)))
                        End If
                        If SharedState.SinData(i, 7) = 2 Then
                            fc.Dispose()
                            fc = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        End If
                    Else
                        fc = New SolidBrush(Color.Black)
                    End If
                    ' Label text priority: the arbitrary-name menu wins, then the default menu,
                    ' then XAxisLabel. Column 18 equal to the fixed marker string yields an empty
                    ' label.
                    If maincad.任意軸名ToolStripMenuItem.Checked Then
                        If SharedState.SinData(i, 18) = Messages.П() Then
                            _currentText = ""
                        Else
                            _currentText = SharedState.SinData(i, 18)
                        End If
                    ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                        _currentText = Messages.ist() & SharedState.SinData(i, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            _currentText = Messages.ist() & SharedState.SinData(i, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            _currentText = SharedState.SinData(i, 9)
                        Else
                            ' AxisDirection and AxisNameNumber are shared fields assigned before
                            ' JikumeiHenko is called. The result is then read from JikuNameHen, so
                            ' this order must stay.
                            SharedState.AxisDirection = 1 : SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko() : _currentText = SharedState.JikuNameHen
                        End If
                    End If
                    ' Measures with a 2000-unit layout width so the label can be centred on its
                    ' axis position.
                    z = ga.MeasureString(_currentText, f, 2000, sg)
                    ' Centres the label on the axis position plus 30. For example, position "2000"
                    ' and width 800 give 2030 - 400 = 1630.
                    w = Int(Val(SharedState.SinData(i, 1)) + 30) - Math.Round(z.Width / 2, 0)
                    ' The baseline height scales inversely with _scale, so it stays a fixed small
                    ' offset in page terms.
                    Btm = 2 / _scale
                    ga.DrawString(_currentText, f, fc, w, Btm) '寸法数字
                End If
            Next
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            For i = 1 To SharedState.SinCount
                ' Type 4 labels rows of kind 2, positioned by column 2 instead of column 1, with
                ' the Y prefix and YAxisLabel.
                If SharedState.SinData(i, 0) = 2 Then
                    '変換軸の時カラー入れる
                    fc.Dispose()
                    If Checkカラー印刷.Checked Then
                        fc = New SolidBrush(Color.Black)
                        If SharedState.SinData(i, 7) = 9 Then
                            fc.Dispose()
                            fc = New SolidBrush(ColorTranslator.FromOle(RGB(0, 125, 0)))
                        End If
                        If SharedState.SinData(i, 7) = 2 Then
                            fc.Dispose()
                            fc = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        End If
                    Else
                        fc = New SolidBrush(Color.Black)
                    End If
                    If maincad.任意軸名ToolStripMenuItem.Checked Then
                        If SharedState.SinData(i, 18) = Messages.П() Then
                            _currentText = ""
                        Else
                            _currentText = SharedState.SinData(i, 18)
                        End If
                    ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                        _currentText = Messages.isu() & SharedState.SinData(i, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            _currentText = Messages.isu() & SharedState.SinData(i, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            _currentText = SharedState.SinData(i, 9)
                        Else
                            ' Direction 2 marks the Y axis for the shared renaming routine, in the
                            ' same set-then-call order as the X case.
                            SharedState.AxisDirection = 2 : SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko() : _currentText = SharedState.JikuNameHen
                        End If
                    End If
                    z = ga.MeasureString(_currentText, f, 2000, sg)
                    w = Int(Val(SharedState.SinData(i, 2)) + 30) - Math.Round(z.Width / 2, 0)

                    Btm = 2 / _scale
                    ga.DrawString(_currentText, f, fc, w, Btm) '寸法数字
                End If
            Next
        End If

        ' Releases the last pen, brush, font and string format; none of them are used after this
        ' point.
        c.Dispose() : fc.Dispose() : f.Dispose() : sg.Dispose()
        ga.ScaleTransform(1, -1)
        ' Scaling by (1/_scale, -1/_scale) reverses a (_scale, -_scale) scale if one is in effect.
        ga.ScaleTransform(1 / _scale, -1 / _scale)
        ' The vertical shift depends on the feed setting and ResetMarker: -50, -185 or -85, each
        ' minus PTop. The horizontal origin moves back by half the canvas width.
        If _cachedFeedSetting = 1 Then
            If ResetMarker = 1 Then
                ga.TranslateTransform(-_canvasWidth / 2, -50 - SharedState.PTop)
            Else
                ga.TranslateTransform(-_canvasWidth / 2, -185 - SharedState.PTop)
            End If
        Else
            ga.TranslateTransform(-_canvasWidth / 2, -85 - SharedState.PTop)
        End If
        ' Blocks the calling thread for 100 ms, then runs pending window messages. Form events can
        ' therefore fire before this method returns.
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
    End Sub


End Class
End Namespace
