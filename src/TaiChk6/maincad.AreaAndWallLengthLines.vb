' Draws the current floor's area and wall-length line records as thick coloured strokes, clears
' them by type from menu commands, and finds or removes the line nearest a click point. Every
' routine reads rows of SharedState.MensekiData or SharedState.KabetyoData and keeps only rows
' whose column 0 equals SharedState.Kaisu, with the start point in columns 1 and 2, the end point
' in columns 4 and 5, a type code in column 7 and a flag in column 9. Deletion zeroes the matching
' rows in place and then calls CompactAreaRecords and GamenSaihyoji. FindBlockingWall reports its
' match through the _hitIndex field, which RemoveBlockingWall reads right after calling it. In the
' drawing routines, the order of the passes decides which colour ends up on top where lines
' overlap.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints area rows of the current floor in four passes over MensekiData, each pass drawing one
    ''' group, so later passes paint over earlier ones: types 2 and 3 first, then type 4, then type
    ''' 1, and finally every row whose column 9 is 5.
    ''' </summary>
    Private Sub DrawAreaLines()

        Dim Pen2 As New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(0, 0, 255)))
        Dim txy(4) As Integer
        Dim i As Integer

        Pen2.StartCap = Drawing2D.LineCap.Round
        Pen2.EndCap = Drawing2D.LineCap.Round
        ' This pen is never drawn with; each line drawn below gets its own Pen, which is disposed
        ' right after its DrawLine.
        Pen2.Dispose()

        ' Writes to shared state, so when _stage is 4 every later reader of SharedState.Kaisu also
        ' sees floor 4, not only this filter.
        If _stage = 4 Then SharedState.Kaisu = 4

        If SharedState.MensekiCount = 0 Then Exit Sub

        For i = 0 To SharedState.MensekiCount - 1

            ' Val gives 0 for text that does not start with a number, so zeroed or blank rows
            ' match only when Kaisu is 0.
            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu Then
                If Val(SharedState.MensekiData(i, 7)) = 2 Then
                    Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(153, 51, 204)))
                ElseIf Val(SharedState.MensekiData(i, 7)) = 3 Then
                    Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(204, 153, 102)))
                Else
                    ' Any other type code skips drawing here; no pen was created on this path, so
                    ' nothing is left to dispose.
                    GoTo line210
                End If

                ' Width 120 is in the units of _graphics' current transform, not necessarily
                ' pixels.
                Pen2.Width = 120
                ' Int floors before CInt, so "12.7" becomes 12 and "-3.2" becomes -4; column 3 and
                ' txy(0) are not used.
                txy(1) = CInt(Int(Val(SharedState.MensekiData(i, 1))))
                txy(2) = CInt(Int(Val(SharedState.MensekiData(i, 2))))
                txy(3) = CInt(Int(Val(SharedState.MensekiData(i, 4))))
                txy(4) = CInt(Int(Val(SharedState.MensekiData(i, 5))))
                Pen2.StartCap = Drawing2D.LineCap.Round
                Pen2.EndCap = Drawing2D.LineCap.Round
                _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                Pen2.Dispose()
line210:
            End If
        Next

        ' Second pass: type 4 rows in green, drawn over the type 2 and 3 lines.
        For i = 0 To SharedState.MensekiCount - 1

            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu Then
                If Val(SharedState.MensekiData(i, 7)) = 4 Then
                    Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(0, 128, 0)))
                    Pen2.Width = 120
                    txy(1) = CInt(Int(Val(SharedState.MensekiData(i, 1))))
                    txy(2) = CInt(Int(Val(SharedState.MensekiData(i, 2))))
                    txy(3) = CInt(Int(Val(SharedState.MensekiData(i, 4))))
                    txy(4) = CInt(Int(Val(SharedState.MensekiData(i, 5))))
                    Pen2.StartCap = Drawing2D.LineCap.Round
                    Pen2.EndCap = Drawing2D.LineCap.Round
                    _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                    Pen2.Dispose()
                End If
            End If
        Next i

        ' Third pass: type 1 rows in blue, drawn over all earlier area lines.
        For i = 0 To SharedState.MensekiCount - 1

            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu Then
                If Val(SharedState.MensekiData(i, 7)) = 1 Then
                    Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(0, 0, 255)))
                    Pen2.Width = 120
                    txy(1) = CInt(Int(Val(SharedState.MensekiData(i, 1))))
                    txy(2) = CInt(Int(Val(SharedState.MensekiData(i, 2))))
                    txy(3) = CInt(Int(Val(SharedState.MensekiData(i, 4))))
                    txy(4) = CInt(Int(Val(SharedState.MensekiData(i, 5))))
                    Pen2.StartCap = Drawing2D.LineCap.Round
                    Pen2.EndCap = Drawing2D.LineCap.Round
                    _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                    Pen2.Dispose()
                End If
            End If
        Next i

        For i = 0 To SharedState.MensekiCount - 1

            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu Then
                ' Tests column 9 instead of column 7, so a row of any type with flag 5 is drawn
                ' again in magenta on top; a type 1 row with flag 5 ends up magenta.
                If Val(SharedState.MensekiData(i, 9)) = 5 Then
                    Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(255, 0, 255)))
                    Pen2.Width = 120
                    txy(1) = CInt(Int(Val(SharedState.MensekiData(i, 1))))
                    txy(2) = CInt(Int(Val(SharedState.MensekiData(i, 2))))
                    txy(3) = CInt(Int(Val(SharedState.MensekiData(i, 4))))
                    txy(4) = CInt(Int(Val(SharedState.MensekiData(i, 5))))
                    Pen2.StartCap = Drawing2D.LineCap.Round
                    Pen2.EndCap = Drawing2D.LineCap.Round
                    _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                    Pen2.Dispose()
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Paints wall rows of the current floor in two passes, type 2 first and type 1 after, so type
    ''' 1 lies on top; rows of any other type code are never drawn.
    ''' </summary>
    Private Sub DrawWallLengthLines()

        Dim Pen2 As New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(0, 0, 255)))
        Dim txy(4) As Integer
        Dim i As Integer

        Pen2.Dispose()
        If SharedState.KabetyoCount = 0 Then Exit Sub

        For i = 0 To SharedState.KabetyoCount - 1

            If Val(SharedState.KabetyoData(i, 0)) = SharedState.Kaisu Then
                If Val(SharedState.KabetyoData(i, 7)) = 2 Then
                    ' Flag 5 in column 9 replaces the type colour with magenta, so flagged walls
                    ' of either type look alike.
                    If Val(SharedState.KabetyoData(i, 9)) = 5 Then
                        Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(255, 0, 255)))
                    Else
                        Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(153, 51, 204)))
                    End If

                    Pen2.Width = 120
                    txy(1) = CInt(Int(Val(SharedState.KabetyoData(i, 1))))
                    txy(2) = CInt(Int(Val(SharedState.KabetyoData(i, 2))))
                    txy(3) = CInt(Int(Val(SharedState.KabetyoData(i, 4))))
                    txy(4) = CInt(Int(Val(SharedState.KabetyoData(i, 5))))
                    Pen2.StartCap = Drawing2D.LineCap.Round
                    Pen2.EndCap = Drawing2D.LineCap.Round
                    _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                    Pen2.Dispose()
                End If
            End If
        Next i

        For i = 0 To SharedState.KabetyoCount - 1

            If Val(SharedState.KabetyoData(i, 0)) = SharedState.Kaisu Then
                If Val(SharedState.KabetyoData(i, 7)) = 1 Then
                    If Val(SharedState.KabetyoData(i, 9)) = 5 Then
                        Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(255, 0, 255)))
                    Else
                        Pen2 = New Pen(Drawing.ColorTranslator.FromOle(Microsoft.VisualBasic.RGB(0, 0, 255)))
                    End If

                    Pen2.Width = 120
                    txy(1) = CInt(Int(Val(SharedState.KabetyoData(i, 1))))
                    txy(2) = CInt(Int(Val(SharedState.KabetyoData(i, 2))))
                    txy(3) = CInt(Int(Val(SharedState.KabetyoData(i, 4))))
                    txy(4) = CInt(Int(Val(SharedState.KabetyoData(i, 5))))
                    Pen2.StartCap = Drawing2D.LineCap.Round
                    Pen2.EndCap = Drawing2D.LineCap.Round
                    _graphics.DrawLine(Pen2, txy(1), txy(2), txy(3), txy(4))
                    Pen2.Dispose()
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Clears every type 1 area row on the current floor after a Yes/No prompt.
    ''' </summary>
    Private Sub DeleteArea1Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 床面積ライン削除ToolStripMenuItem.Click
        ' Button2 makes No the default, so pressing Enter on the prompt deletes nothing.
        If MessageBox.Show(Messages.床面積全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.MensekiCount - 1
            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu And Val(SharedState.MensekiData(i, 7)) = 1 Then
                chk_Renamecount = chk_Renamecount + 1
                ' Zeroing all ten columns sets column 0 to 0, so the row drops off every floor
                ' filter unless Kaisu is 0, and is left as a blank row in place.
                For j = 0 To 9
                    SharedState.MensekiData(i, j) = 0
                Next
            End If
        Next
        ' The compaction and redraw calls run only when at least one row was cleared; otherwise
        ' only the "not found" message is shown.
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.床面積ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DeleteArea1Click, but clears type 2 area rows.
    ''' </summary>
    Private Sub DeleteArea2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バルコニー面積ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.バルコニー面積全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.MensekiCount - 1
            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu And Val(SharedState.MensekiData(i, 7)) = 2 Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.MensekiData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.バルコニー面積ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DeleteArea1Click, but clears type 3 area rows.
    ''' </summary>
    Private Sub DeleteArea3Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小屋裏物置面積ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.小屋裏物置面積全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.MensekiCount - 1
            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu And Val(SharedState.MensekiData(i, 7)) = 3 Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.MensekiData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.小屋裏物置面積ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as DeleteArea1Click, but clears type 4 area rows.
    ''' </summary>
    Private Sub DeleteArea4Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 屋根面積ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.屋根面積全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.MensekiCount - 1
            If Val(SharedState.MensekiData(i, 0)) = SharedState.Kaisu And Val(SharedState.MensekiData(i, 7)) = 4 Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.MensekiData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.屋根面積ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same clearing steps applied to KabetyoData type 1 rows; after a match it calls the same
    ''' CompactAreaRecords as the area handlers.
    ''' </summary>
    Private Sub DeleteWall1Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 外壁長ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.外壁線全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.KabetyoCount - 1
            If Val(SharedState.KabetyoData(i, 0)) = SharedState.Kaisu And Val(SharedState.KabetyoData(i, 7)) = 1 Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.KabetyoData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.外形線ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same as DeleteWall1Click, but clears type 2 wall rows.
    ''' </summary>
    Private Sub DeleteWall2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 内壁長ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.内壁線全ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.KabetyoCount - 1
            If Val(SharedState.KabetyoData(i, 0)) = SharedState.Kaisu And Val(SharedState.KabetyoData(i, 7)) = 2 Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.KabetyoData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.内壁線ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Clears every wall row on the current floor whatever its type code, since only column 0 is
    ''' tested.
    ''' </summary>
    Private Sub DeleteAllWallsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全壁長ライン削除ToolStripMenuItem.Click
        If MessageBox.Show(Messages.全壁長ラインをデータから削除しますか, Messages.確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        Dim i, j As Integer
        Dim chk_Renamecount As Integer

        chk_Renamecount = 0
        For i = 0 To SharedState.KabetyoCount - 1
            If Val(SharedState.KabetyoData(i, 0)) = SharedState.Kaisu Then
                chk_Renamecount = chk_Renamecount + 1
                For j = 0 To 9
                    SharedState.KabetyoData(i, j) = 0
                Next
            End If
        Next
        If chk_Renamecount > 0 Then
            CompactAreaRecords()
            GamenSaihyoji()
        Else
            MessageBox.Show(Messages.外壁線内壁線ラインデータが見つかりませんでした, Messages.情報, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' Searches the list chosen by SharedState.WorkSentakuSyile (12 for area rows, 13 for wall
    ''' rows) for a line on the current floor near the click point. The tolerance hosei widens from
    ''' 10 in steps of 10 up to SharedState.Gosa, and each step scans every row, so the closest
    ''' tolerance band wins. If Gosa is below 10, the loop body never runs and nothing is found.
    ''' </summary>
    Private Sub FindBlockingWall()
        Dim Error1 As Double
        Dim mxb As Double
        Dim mxa As Double
        Dim mxc As Double
        Dim mxd As Double
        Dim mxe As Double
        Dim mxf As Double
        Dim i As Integer
        Dim hosei As Double
        Const HOSEIMAX As Double = 100
        Dim Lxy(1) As Object 'X,Y
        Dim Error2 As Double

        Dim vx0 As Double
        Dim vy0 As Double
        Dim vx1 As Double
        Dim vy1 As Double
        Dim vxc As Double
        Dim vyc As Double

        Dim TX As Double
        Dim a As Double
        Dim b As Double
        Dim v As Double
        Dim w As Double

        Dim ct As Integer
        Dim LineDataGyou(4) As Object
        Dim Txyarray(1) As Object

        ' Reset first, so any early exit or failed search leaves 0 ("no hit") for
        ' RemoveBlockingWall.
        _hitIndex = 0

        ' Small margin so that a point lying exactly at distance hosei, or a zero-length segment,
        ' does not count as a hit.
        Error1 = 10 ^ -6

        ' The click point is (ClickX, BaseOffset).
        vxc = ClickX
        vyc = BaseOffset
        '#####################################################################
        '線データの数をカウント
        If SharedState.WorkSentakuSyile = 12 Then
            ct = SharedState.MensekiCount
        ElseIf SharedState.WorkSentakuSyile = 13 Then
            ct = SharedState.KabetyoCount
        Else : Exit Sub
        End If

        ' An empty list exits before the tolerance loop.
        If ct = 0 Then Exit Sub
        '#####################################################################

        For hosei = 10 To SharedState.Gosa Step 10
            '##########################################################
            For i = 0 To ct - 1
                If SharedState.WorkSentakuSyile = 12 Then
                    ' Copies only floor, start and end, so the same geometry test serves both
                    ' lists.
                    LineDataGyou(0) = SharedState.MensekiData(i, 0)
                    LineDataGyou(1) = SharedState.MensekiData(i, 1)
                    LineDataGyou(2) = SharedState.MensekiData(i, 2)
                    LineDataGyou(3) = SharedState.MensekiData(i, 4)
                    LineDataGyou(4) = SharedState.MensekiData(i, 5)
                ElseIf SharedState.WorkSentakuSyile = 13 Then
                    LineDataGyou(0) = SharedState.KabetyoData(i, 0)
                    LineDataGyou(1) = SharedState.KabetyoData(i, 1)
                    LineDataGyou(2) = SharedState.KabetyoData(i, 2)
                    LineDataGyou(3) = SharedState.KabetyoData(i, 4)
                    LineDataGyou(4) = SharedState.KabetyoData(i, 5)
                End If
                ' With Option Strict Off this is a late-bound compare of an Object against Kaisu,
                ' and the later assignments convert the Objects to Double.
                If LineDataGyou(0) = SharedState.Kaisu Then

                    vx0 = LineDataGyou(1)
                    vy0 = LineDataGyou(2)
                    vx1 = LineDataGyou(3)
                    vy1 = LineDataGyou(4)

                    mxa = vx1 - vx0 'x成分
                    mxf = vy1 - vy0 'y成分
                    ' mxc is the squared segment length; a zero-length segment gives 0 here, which
                    ' makes Error2 0, so it never matches.
                    mxc = ((mxa) ^ 2) + ((mxf) ^ 2)

                    '#######################################################
                    mxd = mxa * (vyc - vy0) - mxf * (vxc - vx0)

                    '投影
                    a = vxc - vx0
                    b = vyc - vy0
                    TX = mxa * a + mxf * b
                    '#######################################################
                    Error2 = hosei ^ 2 * mxc - mxd ^ 2
                    ' Passing means mxd² < hosei²·mxc, so the perpendicular distance |mxd|/√mxc to
                    ' the infinite line is below hosei. For example, with segment (0,0)-(1000,0)
                    ' and click (500,25), mxd is 25000, so mxd² = 6.25e8; hosei 20 gives 4e8
                    ' (miss) and hosei 30 gives 9e8 (hit).
                    If Error2 > Error1 Then
                        ' For a horizontal line the click's x must lie strictly between the ends,
                        ' whichever end comes first; a click past an end is skipped even when
                        ' close to the line's extension.
                        If vy0 = vy1 Then
                            If vx0 <= vx1 And vx0 < vxc And vx1 > vxc Then GoTo chk
                            If vx0 >= vx1 And vx0 > vxc And vx1 < vxc Then GoTo chk
                            Continue For
                        ElseIf vx0 = vx1 Then
                            If vy0 <= vy1 And vy0 < vyc And vy1 > vyc Then GoTo chk
                            If vy0 >= vy1 And vy0 > vyc And vy1 < vyc Then GoTo chk
                            Continue For
                        Else
                            ' For a slanted line the click must fall inside the endpoints'
                            ' bounding box widened by HOSEIMAX (100) on every side; the empty Then
                            ' branches mean "passes", and the y test below decides the hit.
                            If vx0 <= vx1 And vx0 - HOSEIMAX < vxc And vx1 + HOSEIMAX > vxc Then
                            ElseIf vx0 >= vx1 And vx0 + HOSEIMAX > vxc And vx1 - HOSEIMAX < vxc Then
                            Else
                                Continue For
                            End If
                            If vy0 <= vy1 And vy0 - HOSEIMAX < vyc And vy1 + HOSEIMAX > vyc Then
                                GoTo chk
                            ElseIf vy0 >= vy1 And vy0 + HOSEIMAX > vyc And vy1 - HOSEIMAX < vyc Then
                                GoTo chk
                            Else : Continue For
                            End If
                        End If
chk:
                        ' Stored 1-based so that 0 can mean "no hit"; readers subtract 1 to get
                        ' the row.
                        _hitIndex = i + 1
                        ' Leaves both loops at once, so within the first tolerance band that
                        ' matches, the lowest row index wins.
                        GoTo tukinuke
                    End If
                End If
            Next i
        Next hosei
tukinuke:
    End Sub

    ''' <summary>
    ''' Runs the search and, for a wall hit, removes that row.
    ''' </summary>
    Private Sub RemoveBlockingWall()

        Dim i As Integer

        FindBlockingWall()

        If _hitIndex > 0 Then
            ' Only in wall mode 13 is the hit row saved and cleared; in mode 12 a hit changes no
            ' row, yet the reset and compaction below still run.
            If SharedState.WorkSentakuSyile = 13 Then
                For i = 0 To 9
                    ' Copies each column into slot 1 of SavedCadData before zeroing it, so the
                    ' removed row's values stay available there.
                    SavedCadData(1, i) = SharedState.KabetyoData(_hitIndex - 1, i)
                    SharedState.KabetyoData(_hitIndex - 1, i) = 0
                Next
            End If
            ' Clears the hit so a stale index is not reused by a later call.
            _hitIndex = 0
            CompactAreaRecords()
            ' Set only on a hit, after compaction.
            SharedState.TansenSakujoChk = True
        Else
            ' An audible beep is the only feedback when no line lies within Gosa of the click.
            Console.Beep()
        End If
    End Sub

End Class
End Namespace
