' Paints the pile, slope and guide-line layers of the plan onto the form's `_graphics` surface.
' Most routines read the row table `SharedState.CadData`, where column 0 is a line type, columns
' 1–4 are the endpoints x1, y1, x2, y2 and column 8 is a floor number compared with
' `SharedState.Kaisu`. Each routine creates its own pens, brushes and fonts and disposes them
' before it returns. Text is placed by flipping the y axis with `ScaleTransform(1, -1)`, drawing
' at the negated y, then flipping again, which cancels the first flip. `DrawFillRegions` also
' writes the shared bounding-box fields `SharedState.WCoordX1/X2/Y1/Y2` and the `_labelText2`
' field.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Strokes each type-11 row on the current floor with a 60-wide red pen. Rows are scanned from
    ''' 1 to LineCount, so row 0 of CadData is never read. Endpoints go through Val and then Int, so
    ''' a non-numeric cell becomes 0 and fractions are floored (12.7 gives 12, -12.3 gives -13).
    ''' </summary>
    Private Sub DrawThickRedLines()
        '補助線のみ
        Dim i, j, k As Integer
        ' Index 0 is unused here; p(1) to p(4) hold x1, y1, x2, y2 in the order DrawLine takes
        ' them.
        Dim p(4) As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(255, 0, 0))) '色の作成

        myPen.Width = 60
        If SharedState.LineCount > 0 Then
            For i = 1 To SharedState.LineCount
                ' VB And does not short-circuit, so both Val calls run for every row; only rows of
                ' type 11 on floor Kaisu pass.
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And _
                   Val(SharedState.CadData(i, 0)) = 11 Then '杭
                    For k = 1 To 4
                        p(k) = Int((Val(SharedState.CadData(i, k))))
                    Next k
                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                End If
            Next i
        End If

        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' Uses the same row selection as DrawThickRedLines but a 40-wide near-white pen (RGB
    ''' 245,255,255). At 40 wide against the red pen's 60, it covers only the middle of a red stroke
    ''' drawn on the same segment.
    ''' </summary>
    Private Sub DrawPaleLines()
        '補助線のみ白線
        Dim i, j, k As Integer
        Dim p(4) As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(245, 255, 255))) '色の作成

        myPen.Width = 40
        If SharedState.LineCount > 0 Then
            For i = 1 To SharedState.LineCount
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And _
                   Val(SharedState.CadData(i, 0)) = 11 Then '杭
                    For k = 1 To 4
                        p(k) = Int((Val(SharedState.CadData(i, k))))
                    Next k
                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                End If
            Next i
        End If

        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Identical to DrawPaleLines except that the pen is pure white, RGB(255,255,255).
    ''' </summary>
    Private Sub DrawWhiteLines()
        '補助線のみ白線

        Dim i, j, k As Integer
        Dim p(4) As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(255, 255, 255))) '色の作成

        myPen.Width = 40

        If SharedState.LineCount > 0 Then
            For i = 1 To SharedState.LineCount

                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 11 Then '杭
                    For k = 1 To 4
                        p(k) = Int((Val(SharedState.CadData(i, k))))
                    Next k
                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                End If
            Next i
        End If

        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws type-11 rows with a 40-wide white pen for a floor chosen from the UI state rather than
    ''' always Kaisu.
    ''' </summary>
    Private Sub DrawLinesForSelectedFloor()
        '補助線のみ白線 上下階
        Dim i, j, k, kai As Integer
        Dim p(4) As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(255, 255, 255))) '色の作成

        myPen.Width = 40
        '上下階分の補助線を表示する
        '1.データ上一つ上の階データが有るか(基礎データから一つ上の階データがあるか)
        '2.データ上一つ下の階データが有るか(基礎データから一つ下の階データがあるか)
        '3.図面設定上の情報で作成されているか(常にデータを開いた時点での階数と現在の配置している階数を比較)
        If _currentStage = 2 And Not _flipped Then
            '現在の杭補助線の配置階数算出
            If RadioButton下階.Checked Then
                ' Only when `_currentStage` is 2 and `_flipped` is False do the radio buttons
                ' apply: lower gives Kaisu - 1 and upper gives Kaisu + 1 (Kaisu 3 gives 2 or 4).
                kai = SharedState.Kaisu - 1
            ElseIf RadioButton上階.Checked Then
                kai = SharedState.Kaisu + 1
            End If
        Else
            ' Any other stage, or a flipped view, uses the current floor unchanged.
            kai = SharedState.Kaisu
        End If

        '今の現在の杭補助線
        If SharedState.LineCount > 0 Then
            For i = 1 To SharedState.LineCount
                ' If neither radio button was checked in stage 2, kai keeps its default of 0, so
                ' only rows whose floor column evaluates to 0 are drawn.
                If Val(SharedState.CadData(i, 8)) = kai And Val(SharedState.CadData(i, 0)) = 11 Then '杭
                    For k = 1 To 4
                        p(k) = Int((Val(SharedState.CadData(i, k))))
                    Next k
                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                End If
            Next i
        End If

        myPen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws each row of `SharedState.NanameSinData` from 1 to NanameSinCount as an 80-wide blue
    ''' line. Each line is labelled with its row number in bold red, centred on the segment's
    ''' midpoint.
    ''' </summary>
    Private Sub DrawSlopeLinesWithLabels()
        '補助線符号
        Dim i, j, k As Integer
        Dim p(4) As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 255))) '色の作成
        Dim myBrush As New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
        Dim strSize1, strDot1, strDot2 As Integer

        Dim wx As Single
        Dim wy As Single
        Dim strFormat As StringFormat
        Dim strSize As SizeF

        Dim wf As Font
        Dim mstr As String = ""

        ' The font size starts at 500 and shrinks in inverse proportion once scaleFactor exceeds
        ' 0.04. A scaleFactor of 0.08 gives Fix(500 × 0.04 / 0.08) = 250, and 0.16 gives 125; at
        ' 0.04 or below the size stays 500.
        strSize1 = 500
        If SharedState.scaleFactor > 0.04 Then
            strSize1 = Fix(strSize1 * 0.04 / SharedState.scaleFactor)
        End If
        wf = New Font(Messages.ә(), strSize1, FontStyle.Bold)
        strFormat = New StringFormat()

        If SharedState.NanameSinCount > 0 Then
            For i = 1 To SharedState.NanameSinCount
                For k = 1 To 4
                    p(k) = Int((Val(SharedState.NanameSinData(i, k))))
                Next k
                myPen.Width = 80
                _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                mstr = CStr(i)

                '値オブジェクト
                _graphics.ScaleTransform(1, -1)
                ' p(0) and p(1) are reused for the midpoint once the line is drawn; endpoints
                ' (1000,2000)-(3000,4000) give (2000,3000).
                p(0) = Int(((Val(SharedState.NanameSinData(i, 1)) + (Val(SharedState.NanameSinData(i, 3)))) / 2))
                p(1) = Int(((Val(SharedState.NanameSinData(i, 2)) + (Val(SharedState.NanameSinData(i, 4)))) / 2))
                strSize = _graphics.MeasureString(mstr, wf, 3000, strFormat)
                '基準点(左上)
                wx = p(0) - Math.Round(strSize.Width / 2, 0)
                ' y is negated because of the flip above. A 300×400 string centred on (2000,3000)
                ' gets wx = 1850 and wy = -3000 - 200 = -3200, so its box spans world y 3200 down
                ' to 2800. Math.Round with no mode argument rounds halves to even.
                wy = -p(1) - Math.Round(strSize.Height / 2, 0)

                _graphics.DrawString(mstr, wf, myBrush, wx, wy)
                ' The second flip cancels the first, so the next row's line is drawn in the
                ' unflipped coordinate system.
                _graphics.ScaleTransform(1, -1)

            Next i
        End If
        ' The font, format, pen and brush are created before the row check, so they are disposed
        ' even when NanameSinCount is 0.
        wf.Dispose()
        strFormat.Dispose()
        myPen.Dispose()
        myBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Has an empty body; calling it draws nothing.
    ''' </summary>
    Private Sub ReservedDrawStep()
        '補助線符号表示

    End Sub


    ''' <summary>
    ''' For each group number from 1 to Kaku4Count, collects the first four type-10 rows on the
    ''' current floor whose column 9 equals the group and whose column 11 is 0. It draws their
    ''' combined bounding box as a red rectangle with a centred label. A group with fewer than four
    ''' such rows gets no drawing.
    ''' </summary>
    Private Sub DrawFillRegions()
        Dim i, j, k, idx As Integer
        Dim p() As Integer

        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(255, 0, 255))) '色の作成
        Dim myBrush As New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))
        Dim strSize1, strDot1, strDot2 As Integer

        Dim wx As Single
        Dim wy As Single
        Dim strFormat As StringFormat
        Dim strSize As SizeF

        Dim wf As Font
        Dim mstr As String = ""
        Dim mrct As Rectangle


        Dim mx1 As Double
        Dim mx2 As Double
        Dim my1 As Double
        Dim my2 As Double

        ' Uses the same scaling rule as the slope labels, but starting from 250: a scaleFactor of
        ' 0.08 gives 125.
        strSize1 = 250
        If SharedState.scaleFactor > 0.04 Then
            strSize1 = Fix(strSize1 * 0.04 / SharedState.scaleFactor)
        End If
        wf = New Font(Messages.hqg(), strSize1, FontStyle.Regular)
        strFormat = New StringFormat()

        '杭見付矢印
        ReDim p(4)
        ' Nothing is drawn unless both LineCount and Kaku4Count are positive.
        If SharedState.LineCount > 0 And SharedState.Kaku4Count > 0 Then
            For i = 1 To SharedState.Kaku4Count

                ' idx counts matching rows for the current group only, so it restarts at 0 for
                ' each i.
                idx = 0
                For k = 1 To SharedState.LineCount
                    If Val(SharedState.CadData(k, 9)) = i And Val(SharedState.CadData(k, 8)) = SharedState.Kaisu And Val(SharedState.CadData(k, 0)) = 10 And Val(SharedState.CadData(k, 11)) = 0 Then
                        idx = idx + 1

                        ' The first match seeds the box with its own endpoints in min/max order,
                        ' because a segment may run in either direction; later matches only widen
                        ' it. These extents live in SharedState and are overwritten even for a
                        ' group that never reaches four rows.
                        If idx = 1 Then
                            If Val(SharedState.CadData(k, 1)) <= Val(SharedState.CadData(k, 3)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(k, 1))
                                SharedState.WCoordX2 = Val(SharedState.CadData(k, 3))
                            Else
                                SharedState.WCoordX2 = Val(SharedState.CadData(k, 1))
                                SharedState.WCoordX1 = Val(SharedState.CadData(k, 3))
                            End If
                            If Val(SharedState.CadData(k, 2)) <= Val(SharedState.CadData(k, 4)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(k, 2))
                                SharedState.WCoordY2 = Val(SharedState.CadData(k, 4))
                            Else
                                SharedState.WCoordY2 = Val(SharedState.CadData(k, 2))
                                SharedState.WCoordY1 = Val(SharedState.CadData(k, 4))
                            End If
                        ElseIf idx = 2 Or idx = 3 Or idx = 4 Then

                            If Val(SharedState.CadData(k, 1)) <= Val(SharedState.CadData(k, 3)) Then
                                If SharedState.WCoordX1 > Val(SharedState.CadData(k, 1)) Then SharedState.WCoordX1 = Val(SharedState.CadData(k, 1))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(k, 3)) Then SharedState.WCoordX2 = Val(SharedState.CadData(k, 3))
                            Else
                                If SharedState.WCoordX1 > Val(SharedState.CadData(k, 3)) Then SharedState.WCoordX1 = Val(SharedState.CadData(k, 3))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(k, 1)) Then SharedState.WCoordX2 = Val(SharedState.CadData(k, 1))
                            End If

                            If Val(SharedState.CadData(k, 2)) <= Val(SharedState.CadData(k, 4)) Then
                                If SharedState.WCoordY1 > Val(SharedState.CadData(k, 2)) Then SharedState.WCoordY1 = Val(SharedState.CadData(k, 2))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(k, 4)) Then SharedState.WCoordY2 = Val(SharedState.CadData(k, 4))
                            Else
                                If SharedState.WCoordY1 > Val(SharedState.CadData(k, 4)) Then SharedState.WCoordY1 = Val(SharedState.CadData(k, 4))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(k, 2)) Then SharedState.WCoordY2 = Val(SharedState.CadData(k, 2))
                            End If

                            ' For example, edges (0,0)-(1000,0), (1000,0)-(1000,500),
                            ' (1000,500)-(0,500) and (0,500)-(0,0) give X1=0, X2=1000, Y1=0 and
                            ' Y2=500. The rectangle is then at (0,0) with size 1000×500, and the
                            ' label is centred on (500,250).
                            If idx = 4 Then
                                'それぞれ座標に設定
                                mrct.X = Fix(Val(SharedState.WCoordX1))
                                mrct.Y = Fix(Val(SharedState.WCoordY1))
                                mrct.Width = Fix(Math.Abs(Val(SharedState.WCoordX2) - Val(SharedState.WCoordX1)))
                                mrct.Height = Fix(Math.Abs(Val(SharedState.WCoordY2) - Val(SharedState.WCoordY1)))
                                p(1) = Int(Val(SharedState.WCoordX1))
                                p(2) = Int(Val(SharedState.WCoordY1))
                                p(3) = Int(Val(SharedState.WCoordX2))
                                p(4) = Int(Val(SharedState.WCoordY2))

                                ' The label value comes only from column 5 of the fourth matching
                                ' row, formatted with the pattern returned by Messages.ihk(); the
                                ' text from Messages.okz() is prefixed further down.
                                _labelText2 = Format(Val(SharedState.CadData(k, 5)), Messages.ihk())

                                ' With the menu item checked, the box is filled with the pale
                                ' tint; otherwise two dashed red diagonals cross it corner to
                                ' corner. In both cases the solid outline drawn afterwards stays
                                ' on top.
                                If 床入力時塗床表示ToolStripMenuItem.Checked Then
                                    ' Each brush or pen swap disposes the old object before
                                    ' assigning a new one, so the variable always refers to a live
                                    ' object for the Dispose calls at the end.
                                    myBrush.Dispose()
                                    myBrush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255))) '色の作成
                                    _graphics.FillRectangle(myBrush, mrct)

                                Else


                                    myPen.Dispose()
                                    myPen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0))) '色の作成
                                    myPen.DashStyle = Drawing2D.DashStyle.Dash

                                    myPen.Width = 30
                                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                                    _graphics.DrawLine(myPen, p(1), p(4), p(3), p(2))
                                End If

                                ' The outline uses a fresh solid pen, because the pen from the
                                ' else branch still carries the dash style.
                                myPen.Dispose()
                                myPen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0))) '色の作成
                                myPen.Width = 30
                                _graphics.DrawRectangle(myPen, mrct)

                                '文字
                                _graphics.ScaleTransform(1, -1)

                                myBrush.Dispose()
                                myBrush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0))) '色の作成
                                _labelText2 = Messages.okz() & _labelText2
                                '値オブジェクト
                                strSize = _graphics.MeasureString(_labelText2, wf, 3000, strFormat)
                                '基準点(左上)
                                wx = Int(((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)) - Math.Round(strSize.Width / 2, 0)
                                ' The y centre is negated so that, after ScaleTransform(1, -1),
                                ' the text lands on the box centre, as with the slope labels.
                                wy = -(Int(((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2))) - Math.Round(strSize.Height / 2, 0)

                                _graphics.DrawString(_labelText2, wf, myBrush, wx, wy)
                                _graphics.ScaleTransform(1, -1)
                                ' Leaves the row scan after the fourth match, so any further rows
                                ' for the same group are ignored.
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next i

        End If
        wf.Dispose()
        strFormat.Dispose()
        myPen.Dispose()
        myBrush.Dispose()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Draws type-2 and type-5 rows on the current floor as lines with the Pen default width of 1.
    ''' When WorkSentakuSyile is 5, a row can instead be drawn grey and dotted depending on column
    ''' 5; in any other mode all such rows are drawn solid blue-violet.
    ''' </summary>
    Private Sub DrawCadLines()
        Dim i, j, k, n As Integer
        Dim p() As Integer
        Dim eblk As String = ""
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))

        '補助線
        p = New Integer() {0, 0, 0, 0, 0}
        If SharedState.LineCount <> 0 Then
            For i = 1 To SharedState.LineCount
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu Then

                    If SharedState.WorkSentakuSyile = 5 Then     '配置作成
                        ' eblk is reset for each row and takes column 5's text only when Val of
                        ' that text is 0, so a row with a non-zero number in column 5 can never
                        ' match Messages.ifj(). A matching row gets the grey dotted pen; any other
                        ' row gets the solid pen.
                        eblk = ""
                        If (Val(SharedState.CadData(i, 0)) = 2 Or _
                            Val(SharedState.CadData(i, 0)) = 5) And _
                            Val(SharedState.CadData(i, 5)) = 0 Then
                            eblk = SharedState.CadData(i, 5)
                        End If

                        If (Val(SharedState.CadData(i, 0)) = 2 Or _
                           Val(SharedState.CadData(i, 0)) = 5) And eblk <> Messages.ifj() Then
                            ' A fresh pen is made for each drawn row, and the previous one is
                            ' disposed first, so only the last pen is left for the final Dispose.
                            myPen.Dispose()
                            myPen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204))) '色の作成
                            myPen.DashStyle = Drawing2D.DashStyle.Solid '実線
                            '補助線
                            For k = 1 To 4
                                p(k) = Int((Val(SharedState.CadData(i, k))))
                            Next k
                            _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                        ElseIf (Val(SharedState.CadData(i, 0)) = 2 Or _
                             Val(SharedState.CadData(i, 0)) = 5) And eblk = Messages.ifj() Then
                            myPen.Dispose()
                            myPen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100))) '色の作成
                            myPen.DashStyle = Drawing2D.DashStyle.Dot
                            '補助線
                            For k = 1 To 4
                                p(k) = Int((Val(SharedState.CadData(i, k))))
                            Next k
                            _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                        End If
                    ElseIf Val(SharedState.CadData(i, 0)) = 2 Or _
                           Val(SharedState.CadData(i, 0)) = 5 Then
                        myPen.Dispose()
                        myPen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204))) '色の作成
                        myPen.DashStyle = Drawing2D.DashStyle.Solid '実線
                        '補助線
                        For k = 1 To 4
                            p(k) = Int((Val(SharedState.CadData(i, k))))
                        Next k
                        _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                    End If
                End If
            Next i
        End If
        myPen.Dispose()
    End Sub


    ''' <summary>
    ''' On floors below 2 (Kaisu of 1 or less), overlays in green at width 50 the type-2 and type-5
    ''' rows whose floor column is 2. On floor 2 or above it draws nothing.
    ''' </summary>
    Private Sub DrawGreenGuideLines()
        Dim i, j, k, n As Integer
        Dim p() As Integer
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(0, 208, 0)))       '補助線

        '補助線
        p = New Integer() {0, 0, 0, 0, 0}
        ' The pen is disposed before the early exit because the Dispose at the end of the method
        ' is skipped.
        If SharedState.Kaisu >= 2 Then
            myPen.Dispose()
            Exit Sub
        End If
        If SharedState.LineCount <> 0 Then
            For i = 1 To SharedState.LineCount
                '線種
                If Val(SharedState.CadData(i, 8)) = 2 And _
                   (Val(SharedState.CadData(i, 0)) = 2 Or _
                    Val(SharedState.CadData(i, 0)) = 5) Then
                    ' The floor filter here is the fixed value 2, not Kaisu + 1, so it matches the
                    ' next floor only when Kaisu is exactly 1.
                    myPen.Width = 50
                    '補助線
                    For k = 1 To 4
                        p(k) = Int((Val(SharedState.CadData(i, k))))
                    Next k
                    _graphics.DrawLine(myPen, p(1), p(2), p(3), p(4))
                End If
            Next i
        End If

        myPen.Dispose()
    End Sub


End Class
End Namespace
