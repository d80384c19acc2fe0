' Finds and draws rectangular rooms on the current floor, using line records in
' SharedState.CadData whose column 8 equals SharedState.Kaisu. CollectCrossingLines takes the
' rectangle held in SharedState.WCoordX1/Y1–X2/Y2 and tests its four edges against the stored line
' segments in turn. It copies every segment that crosses an edge into SavedCadData and calls
' ProcessCadData once after each edge. DrawRoomOutlines builds a bounding box from each group of
' four type-2 records and fills and outlines it. It also draws the room label at the centre and
' writes each box into those same WCoord fields, which CollectCrossingLines reads.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


#Region "部屋名探し、面積算出"

    ''' <summary>
    ''' Walks the rectangle's edges in a fixed order: Kaku 1 is the vertical edge at X1, 2 the
    ''' vertical edge at X2, 3 the horizontal edge at Y1, and 4 the horizontal edge at Y2. After
    ''' each full pass over the records, the Select Case at the end jumps to the next edge label.
    ''' Kaku 4 matches no case, so the method ends after the fourth edge.
    ''' </summary>
    Private Sub CollectCrossingLines()
        '部屋の名前を探しに行くサブルーチン

        Dim i As Integer
        Dim wx1 As Double '座標
        Dim wy1 As Double '座標
        Dim wx2 As Double '座標
        Dim wy2 As Double '座標
        Dim qx1 As Double '座標
        Dim qy1 As Double '座標
        Dim qx2 As Double '座標
        Dim qy2 As Double '座標
        Dim vx1 As Double 'ベクトル(直線１)のX成分
        Dim vy1 As Double 'ベクトル(直線１)のY成分
        Dim vx2 As Double 'ベクトル(直線２)のX成分
        Dim vy2 As Double 'ベクトル(直線２)のY成分
        Dim a0 As Double 'Ax+By+C=0のAxにかかる数字
        Dim b0 As Double 'Ax+By+C=0のByにかかる数字
        Dim c0 As Double 'Ax+By+C=0のCにかかる数字
        Dim d0 As Double
        Dim a1 As Double '直線２のAxにかかる数字
        Dim b1 As Double '直線２のByにかかる数字
        Dim c1 As Double '直線２のCにかかる数字
        Dim FrameMin As Double '最小値
        Dim i1 As Integer
        Dim Kaku As Object
        Dim XC As Double
        Dim YC As Double '座標

        wx1 = 0 : wy1 = 0 : wx2 = 0 : wy2 = 0
        '-------------------------------直線
        qx1 = 0 : qy1 = 0 : qx2 = 0 : qy2 = 0
        ' Tolerance on the determinant below which two lines count as parallel and are skipped.
        FrameMin = 0.000001 ' 0でないかつ限りなく0に近い数を設定

        wx1 = SharedState.WCoordX1
        wy1 = SharedState.WCoordY1 ' 直線の部屋検索　始点

        wx2 = SharedState.WCoordX1
        wy2 = SharedState.WCoordY2 ' 終点
        Kaku = 1
        GoTo 155
152:
        wx1 = SharedState.WCoordX2
        wy1 = SharedState.WCoordY1 '直線の部屋検索　始点

        wx2 = SharedState.WCoordX2
        wy2 = SharedState.WCoordY2 ' 終点
        Kaku = 2
        GoTo 155
153:
        wx1 = SharedState.WCoordX1
        wy1 = SharedState.WCoordY1 ' 直線の部屋検索　始点

        wx2 = SharedState.WCoordX2
        wy2 = SharedState.WCoordY1 ' 終点
        Kaku = 3
        GoTo 155
154:
        wx1 = SharedState.WCoordX1
        wy1 = SharedState.WCoordY2 '直線の部屋検索　始点

        wx2 = SharedState.WCoordX2
        wy2 = SharedState.WCoordY2 ' 終点
        Kaku = 4
155:    If SharedState.LineCount = 0 Then Exit Sub 'データ数が0の場合 戻る
        vx1 = wx2 - wx1
        vy1 = wy2 - wy1 ' ベクトル(直線１)の設定
        ' Line through (wx1,wy1)-(wx2,wy2) as a0·x + b0·y + c0 = 0; the constant makes both
        ' endpoints satisfy it, e.g. the edge (0,0)-(0,10) gives -10x + 0y + 0 = 0, i.e. x = 0.
        a0 = -vy1 ' Ax  の係数
        b0 = vx1 '  By  の係数
        c0 = wx1 * wy2 - wx2 * wy1 ' C   の係数

        For i = 1 To SharedState.LineCount
            ' The record filter depends on the selection mode; records that do not qualify jump to
            ' 151 and are not tested. In VB, And binds tighter than Or, so in modes 0 and 1
            ' (non-112), type 2 or type 4 records always pass, but type 1 records pass only while
            ' the auxiliary-line menu item is checked.
            If SharedState.WorkSentakuSyile = 7 Then
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 11 Then
                    qx1 = Val(SharedState.CadData(i, 1)) : qy1 = Val(SharedState.CadData(i, 2)) '直線2の座標を算出
                    qx2 = Val(SharedState.CadData(i, 3)) : qy2 = Val(SharedState.CadData(i, 4))
                Else
                    GoTo 151
                End If
            ElseIf SharedState.WorkSentakuSyile = 0 Then
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And Val(SharedState.CadData(i, 0)) = 1 Or Val(SharedState.CadData(i, 0)) = 2) Then
                    qx1 = Val(SharedState.CadData(i, 1)) : qy1 = Val(SharedState.CadData(i, 2)) '直線2の座標を算出
                    qx2 = Val(SharedState.CadData(i, 3)) : qy2 = Val(SharedState.CadData(i, 4))
                Else
                    GoTo 151
                End If
            ElseIf SharedState.WorkSentakuSyile = 1 Then
                If SharedState.WorkStyle = 112 Then
                    If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 4 Then
                        qx1 = Val(SharedState.CadData(i, 1)) : qy1 = Val(SharedState.CadData(i, 2)) '直線2の座標を算出
                        qx2 = Val(SharedState.CadData(i, 3)) : qy2 = Val(SharedState.CadData(i, 4))
                    Else
                        GoTo 151
                    End If
                Else
                    If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And Val(SharedState.CadData(i, 0)) = 1 Or Val(SharedState.CadData(i, 0)) = 4) Then
                        qx1 = Val(SharedState.CadData(i, 1)) : qy1 = Val(SharedState.CadData(i, 2)) '直線2の座標を算出
                        qx2 = Val(SharedState.CadData(i, 3)) : qy2 = Val(SharedState.CadData(i, 4))
                    Else
                        GoTo 151
                    End If
                End If

            End If

            '------------------------------------------終点位置
            vx2 = qx2 - qx1
            vy2 = qy2 - qy1 ' ベクトル(直線２)の設定
            a1 = -vy2 ' Ax  の係数
            b1 = vx2 '  By  の係数
            c1 = qx1 * qy2 - qx2 * qy1 ' C   の係数
            ' Cramer's rule on the two line equations: d0 is the determinant, and a value near
            ' zero means parallel or coincident lines.
            d0 = a0 * b1 - b0 * a1
            If Math.Abs(d0) < FrameMin Then GoTo 151 '直線は平行

            ' Each coordinate is truncated toward zero to one decimal, e.g. 12.37 becomes 12.3 and
            ' -12.37 becomes -12.3. Worked example: edge x = 0 (a0=-10, b0=0, c0=0) against
            ' segment (-5,4)-(5,4) (a1=0, b1=10, c1=-40). That gives d0=-100, XC = 0 and YC =
            ' -400/-100 = 4.
            XC = Fix((b0 * c1 - b1 * c0) / d0 * 10) / 10
            YC = Fix((a1 * c0 - a0 * c1) / d0 * 10) / 10
            '直線同士の交点を求める

            If wx1 <> wx2 Then
                ' An edge whose X ends differ is horizontal, so the crossing must lie between wx1
                ' and wx2. The test accepts a point only when wx1 ≤ XC ≤ wx2, so it needs WCoordX1
                ' not to exceed WCoordX2, and likewise for Y below.
                If XC < wx1 Or wx2 < XC Then GoTo 151 'ベクトル1がX軸に並行な場合の対策
            End If
            If wy1 <> wy2 Then
                If YC < wy1 Or wy2 < YC Then GoTo 151 'ベクトル1がY軸に並行な場合の対策
            End If

            ' Keeps the crossing only if it lies within the stored segment, checking each axis in
            ' whichever direction the segment runs. A segment with equal X ends, i.e. a vertical
            ' one, gets no X check, and equal Y ends get no Y check.
            If Val(SharedState.CadData(i, 1)) < Val(SharedState.CadData(i, 3)) Then '直線がX方向に移動する場合の線分上の点算出
                If XC < Val(SharedState.CadData(i, 1)) Or Val(SharedState.CadData(i, 3)) < XC Then GoTo 151
            ElseIf Val(SharedState.CadData(i, 1)) > Val(SharedState.CadData(i, 3)) Then
                If XC < Val(SharedState.CadData(i, 3)) Or Val(SharedState.CadData(i, 1)) < XC Then GoTo 151
            End If
            If Val(SharedState.CadData(i, 2)) < Val(SharedState.CadData(i, 4)) Then '直線がY方向に移動する場合の線分上の点算出
                If YC < Val(SharedState.CadData(i, 2)) Or Val(SharedState.CadData(i, 4)) < YC Then GoTo 151
            ElseIf Val(SharedState.CadData(i, 2)) > Val(SharedState.CadData(i, 4)) Then
                If YC < Val(SharedState.CadData(i, 4)) Or Val(SharedState.CadData(i, 2)) < YC Then GoTo 151
            End If

            ' In WorkStyle 112 the record is marked in column 7 but left in place, so a segment
            ' crossing two edges is copied once per edge. WWorkLine keeps the first matching
            ' record index and is only set while it is still 0.
            If SharedState.WorkStyle = 112 Then
                _pendingLineCount = _pendingLineCount + 1 '検索中線データ数　加算
                SharedState.CadData(i, 7) = 5 '検索中直線をマーク
                If SharedState.WWorkLine = 0 Then SharedState.WWorkLine = i '検索中の線データ行を保存して次回の検索開始位置を短縮
                For i1 = 0 To 79
                    ' All 80 columns (0 to 79) are copied into the next SavedCadData row;
                    ' _pendingLineCount is its row index and is not reset here.
                    SavedCadData(_pendingLineCount, i1) = SharedState.CadData(i, i1) '点列にラインデータをコピー
                Next

            Else
                _pendingLineCount = _pendingLineCount + 1 '検索中直線データ数　加算
                For i1 = 0 To 79
                    SavedCadData(_pendingLineCount, i1) = SharedState.CadData(i, i1) '点列にラインデータをコピー
                    ' Zeroing the row sets column 0 to 0, which no filter value (11, 1, 2, 4)
                    ' accepts, so a segment found on one edge is not collected again on a later
                    ' edge.
                    SharedState.CadData(i, i1) = 0 '検索済直線のデータを0クリアする
                Next
            End If

151:    Next i

        ' Called after every edge, so it receives the segments accumulated so far before the next
        ' edge is searched.
        ProcessCadData()
        Select Case Kaku
            Case 1
                GoTo 152 '次の辺を検索
            Case 2
                GoTo 153 '次の辺を検索
            Case 3
                GoTo 154 '次の辺を検索
        End Select

    End Sub

    Private Sub DrawRoomOutlines()
        '四角ポリラインが存在する場合

        Dim xx(4) As Integer

        Dim Kk As Integer
        Dim i3 As Integer
        Dim i As Integer
        Dim roomFont As Font
        Dim font_size As Integer

        '文字の大きさ
        font_size = 250
        ' The label size shrinks as scaleFactor grows past 0.04, e.g. 0.08 gives Fix(250 × 0.04 /
        ' 0.08) = 125, and at 0.04 or below it stays 250.
        If SharedState.scaleFactor > 0.04 Then
            font_size = Fix(font_size * 0.04 / SharedState.scaleFactor)
        End If

        '使用するフォントの作成
        roomFont = New Font(Messages.ә(), font_size, FontStyle.Regular)

        Dim DWG_pen As System.Drawing.SolidBrush
        Dim DWG_pen1 As Pen
        Dim rect As Rectangle
        Dim area As SizeF
        Dim x As Single
        Dim y As Single
        Dim fmt As New StringFormat
        ' These are created up front so the final Dispose calls always have objects, even when no
        ' room is drawn.
        DWG_pen1 = New System.Drawing.Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 204))) '青色のブラシを作成
        DWG_pen = New System.Drawing.SolidBrush(ColorTranslator.FromOle(VB.RGB(245, 255, 255)))

        If SharedState.LineCount > 0 And SharedState.Kaku4Count > 0 Then

            ' Each Kk is one rectangle group, taken from column 9. Only type-2 records of the
            ' current floor with column 11 equal to 0 count, and i3 numbers them in record order.
            For Kk = 1 To SharedState.Kaku4Count
                i3 = 0
                For i = 1 To SharedState.LineCount

                    If Val(SharedState.CadData(i, 9)) = Kk And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 2 And Val(SharedState.CadData(i, 11)) = 0 Then
                        i3 = i3 + 1 'カウント加算
                        If i3 = 1 Then  'ポリラインの1本目の直線を決める
                            ' The first record sets the box with its ends ordered low to high. The
                            ' next three only widen it, so the box is the bounding rectangle of
                            ' four segments.
                            If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                            Else
                                SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                                SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                            End If
                            If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                            Else
                                SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                                SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                            End If
                        ElseIf i3 = 2 Or i3 = 3 Or i3 = 4 Then  'ポリラインの2本目から4本目の直線を検索
                            If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                If SharedState.WCoordX1 > Val(SharedState.CadData(i, 1)) Then SharedState.WCoordX1 = Val(SharedState.CadData(i, 1))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(i, 3)) Then SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                            Else
                                If SharedState.WCoordX1 > Val(SharedState.CadData(i, 3)) Then SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                If SharedState.WCoordX2 < Val(SharedState.CadData(i, 1)) Then SharedState.WCoordX2 = Val(SharedState.CadData(i, 1))
                            End If
                            If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                If SharedState.WCoordY1 > Val(SharedState.CadData(i, 2)) Then SharedState.WCoordY1 = Val(SharedState.CadData(i, 2))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(i, 4)) Then SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                            Else
                                If SharedState.WCoordY1 > Val(SharedState.CadData(i, 4)) Then SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                If SharedState.WCoordY2 < Val(SharedState.CadData(i, 2)) Then SharedState.WCoordY2 = Val(SharedState.CadData(i, 2))
                            End If

                            If i3 = 4 Then
                                ' Int floors the bounds, e.g. X1 = 1.5 and X2 = 10.2 give rect.X =
                                ' 1 and Width = Int(8.7) = 8.
                                rect.X = Int(Val(SharedState.WCoordX1))
                                rect.Y = Int(Val(SharedState.WCoordY1))
                                rect.Width = Int(Math.Abs(Val(SharedState.WCoordX1) - Val(SharedState.WCoordX2)))
                                rect.Height = Int(Math.Abs(Val(SharedState.WCoordY1) - Val(SharedState.WCoordY2)))
                                '塗り潰しして、部屋を区分設定
                                If 床入力時塗床表示ToolStripMenuItem.Checked = True Then
                                    DWG_pen.Dispose()
                                    ' The fill colour is chosen by column 15 of the fourth record
                                    ' in the group, with any value other than 1 or 2 using the
                                    ' default pale fill.
                                    If SharedState.CadData(i, 15) = 1 Then
                                        DWG_pen = New System.Drawing.SolidBrush(ColorTranslator.FromOle(VB.RGB(215, 215, 255)))
                                    ElseIf SharedState.CadData(i, 15) = 2 Then
                                        DWG_pen = New System.Drawing.SolidBrush(ColorTranslator.FromOle(VB.RGB(235, 235, 235)))
                                    Else
                                        DWG_pen = New System.Drawing.SolidBrush(ColorTranslator.FromOle(VB.RGB(245, 255, 255)))
                                    End If
                                    _graphics.FillRectangle(DWG_pen, rect)
                                End If
                                DWG_pen1.Dispose()
                                ' The pen is disposed and recreated for every room, so one Pen
                                ' object is reused throughout and is freed in the final cleanup.
                                DWG_pen1 = New System.Drawing.Pen(ColorTranslator.FromOle(VB.RGB(51, 0, 204))) '青色のブラシを作成
                                '四角ポリラインの枠を表示
                                _graphics.DrawRectangle(DWG_pen1, rect)
                                _labelText2 = SharedState.CadData(i, 5)
                                ' A column 14 value of 1 hides this room's label even when
                                ' room-name display is on.
                                SharedState.SitumeiHyoji = Val(SharedState.CadData(i, 14))
                                If 部屋名表示ToolStripMenuItem.Checked = True Then '部屋名前表示
                                    If SharedState.SitumeiHyoji <> 1 Then
                                        ' Flipping the Y axis keeps the text upright. The centre Y
                                        ' is therefore negated, and the text box is offset by half
                                        ' its measured size to centre it. The second
                                        ' ScaleTransform restores the transform for later drawing.
                                        _graphics.ScaleTransform(1, -1)
                                        DWG_pen.Dispose()
                                        DWG_pen = New System.Drawing.SolidBrush(ColorTranslator.FromOle(VB.RGB(51, 0, 204))) '青色のブラシを作成
                                        xx(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2)
                                        xx(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                        '文字列の表示に必要な領域を取得する
                                        area = _graphics.MeasureString(_labelText2, roomFont, 3000, fmt)
                                        x = xx(1) - Math.Round(area.Width / 2, 0)
                                        y = -xx(2) - Math.Round(area.Height / 2, 0)
                                        '文字列の表示
                                        _graphics.DrawString(_labelText2, roomFont, DWG_pen, x, y)
                                        _graphics.ScaleTransform(1, -1)
                                    End If
                                End If
                                ' Leaves after the fourth matching record, so any further records
                                ' in the same group are ignored. A group with fewer than four
                                ' leaves nothing drawn, but its partial box stays in the WCoord
                                ' fields.
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        End If
        DWG_pen.Dispose()
        DWG_pen1.Dispose()
        roomFont.Dispose()
        fmt.Dispose()

    End Sub
#End Region

End Class

End Namespace
