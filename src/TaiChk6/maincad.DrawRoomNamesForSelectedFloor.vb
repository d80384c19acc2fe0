' Draws a CAD plan's reference lines and room-name labels onto the form's _graphics object, using
' the record table StructuralCalc.SharedState.CadData, whose rows are read from 1 to LineCount and
' whose columns 1 to 4 hold segment endpoints. DrawLines strokes every type 2 or 5 segment on all
' floors. DrawRoomNamesForSelectedFloor filters records to one floor and one room index at a time,
' derives a center point from them and writes the room name there. Both use whatever transform
' _graphics already carries, and the label routine mirrors that transform around each string and
' then restores it. The label routine also overwrites the shared WCoord fields with each
' four-sided room's bounding box.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ' CAD用変数

    ' 部屋名描画処理（自社）
    Private Sub DrawRoomNamesForSelectedFloor()
        ' Only rm(1) and rm(2) are used here; they hold the label center in world units after
        ' truncation by Int.
        Dim rm(4) As Integer
        Dim i, j, cnt As Integer
        Dim str As String = ""
        Dim Font1 As Font
        ' Gray brush shared by every label; it is disposed together with the font and format at
        ' the end, whether or not anything was drawn.
        Dim Sbrs As New SolidBrush(ColorTranslator.FromOle(RGB(100, 100, 100)))
        Dim fm As Integer = 250              ' フォントサイズ
        Dim zu As Integer
        Dim xs, ys As Single
        Dim Picsize As SizeF
        Dim sf As New StringFormat

        ' Shrinks the font inversely once scaleFactor exceeds 0.04: 0.08 gives Fix(250*0.04/0.08)
        ' = 125 and 0.1 gives 100, while at or below 0.04 the size stays 250.
        If StructuralCalc.SharedState.scaleFactor > 0.04 Then
            fm = Fix(fm * 0.04 / StructuralCalc.SharedState.scaleFactor)
        End If

        ' The family name comes from StructuralCalc.Messages.hqg(); this constructor measures the
        ' size in points.
        Font1 = New System.Drawing.Font(StructuralCalc.Messages.hqg(), fm, System.Drawing.FontStyle.Regular)

        ' zu is the floor whose records get labels. In stage 2 without _flipped, the radio buttons
        ' pick the floor below or above Kaisu, and if neither is checked zu keeps its default 0.
        ' In every other case the current floor Kaisu is used.
        If _currentStage = 2 And _flipped = False Then
            If RadioButton下階.Checked = True Then
                zu = StructuralCalc.SharedState.Kaisu - 1
            ElseIf RadioButton上階.Checked = True Then
                zu = StructuralCalc.SharedState.Kaisu + 1
            End If
        Else
            zu = StructuralCalc.SharedState.Kaisu
        End If

        ' With the room-name menu item unchecked nothing is drawn, but the font, brush and format
        ' are still disposed below.
        If 部屋名表示ToolStripMenuItem.Checked = True Then
            If StructuralCalc.SharedState.LineCount > 0 And StructuralCalc.SharedState.Kaku4Count > 0 Then
                ' Four-sided rooms: the whole record table is scanned once per room index, so the
                ' work grows as Kaku4Count times LineCount.
                For i = 1 To StructuralCalc.SharedState.Kaku4Count  ' 開口４個室
                    ' j counts the matching records seen so far for room i and restarts at zero
                    ' for each room.
                    j = 0
                    For cnt = 1 To StructuralCalc.SharedState.LineCount
                        ' A record belongs to room i when column 9 equals i, column 8 equals the
                        ' chosen floor zu and column 0 is type 2.
                        If Val(StructuralCalc.SharedState.CadData(cnt, 9)) = i And _
                                Val(StructuralCalc.SharedState.CadData(cnt, 8)) = zu And _
                                Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 2 Then
                            j = j + 1
                            ' The first matching segment seeds the bounding box with its endpoints
                            ' ordered so X1<=X2 and Y1<=Y2. Example: segments (100,200)-(300,200)
                            ' then (300,200)-(300,400) end with X 100..300 and Y 200..400.
                            If j = 1 Then
                                ' 四隅決定
                                If Val(StructuralCalc.SharedState.CadData(cnt, 1)) <= Val(StructuralCalc.SharedState.CadData(cnt, 3)) Then
                                    StructuralCalc.SharedState.WCoordX1 = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                    StructuralCalc.SharedState.WCoordX2 = Val(StructuralCalc.SharedState.CadData(cnt, 3))
                                Else
                                    StructuralCalc.SharedState.WCoordX2 = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                    StructuralCalc.SharedState.WCoordX1 = Val(StructuralCalc.SharedState.CadData(cnt, 3))
                                End If
                                If Val(StructuralCalc.SharedState.CadData(cnt, 2)) <= Val(StructuralCalc.SharedState.CadData(cnt, 4)) Then
                                    StructuralCalc.SharedState.WCoordY1 = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                                    StructuralCalc.SharedState.WCoordY2 = Val(StructuralCalc.SharedState.CadData(cnt, 4))
                                Else
                                    StructuralCalc.SharedState.WCoordY2 = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                                    StructuralCalc.SharedState.WCoordY1 = Val(StructuralCalc.SharedState.CadData(cnt, 4))
                                End If
                            ElseIf j = 2 Or j = 3 Or j = 4 Then
                                ' 四隅決定
                                If Val(StructuralCalc.SharedState.CadData(cnt, 1)) <= Val(StructuralCalc.SharedState.CadData(cnt, 3)) Then
                                    ' For matches 2 to 4, each segment's smaller and larger
                                    ' endpoint only widen the box, so it ends as the min and max X
                                    ' and Y over four segments. A fifth or later match for the
                                    ' same room changes nothing.
                                    If StructuralCalc.SharedState.WCoordX1 > Val(StructuralCalc.SharedState.CadData(cnt, 1)) Then
                                        StructuralCalc.SharedState.WCoordX1 = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                    End If
                                    If StructuralCalc.SharedState.WCoordX2 < Val(StructuralCalc.SharedState.CadData(cnt, 3)) Then
                                        StructuralCalc.SharedState.WCoordX2 = Val(StructuralCalc.SharedState.CadData(cnt, 3))
                                    End If
                                Else
                                    If StructuralCalc.SharedState.WCoordX1 > Val(StructuralCalc.SharedState.CadData(cnt, 3)) Then
                                        StructuralCalc.SharedState.WCoordX1 = Val(StructuralCalc.SharedState.CadData(cnt, 3))
                                    End If
                                    If StructuralCalc.SharedState.WCoordX2 < Val(StructuralCalc.SharedState.CadData(cnt, 1)) Then
                                        StructuralCalc.SharedState.WCoordX2 = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                    End If
                                End If
                                If Val(StructuralCalc.SharedState.CadData(cnt, 2)) <= Val(StructuralCalc.SharedState.CadData(cnt, 4)) Then
                                    If StructuralCalc.SharedState.WCoordY1 > Val(StructuralCalc.SharedState.CadData(cnt, 2)) Then
                                        StructuralCalc.SharedState.WCoordY1 = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                                    End If
                                    If StructuralCalc.SharedState.WCoordY2 < Val(StructuralCalc.SharedState.CadData(cnt, 4)) Then
                                        StructuralCalc.SharedState.WCoordY2 = Val(StructuralCalc.SharedState.CadData(cnt, 4))
                                    End If
                                Else
                                    If StructuralCalc.SharedState.WCoordY1 > Val(StructuralCalc.SharedState.CadData(cnt, 4)) Then
                                        StructuralCalc.SharedState.WCoordY1 = Val(StructuralCalc.SharedState.CadData(cnt, 4))
                                    End If
                                    If StructuralCalc.SharedState.WCoordY2 < Val(StructuralCalc.SharedState.CadData(cnt, 2)) Then
                                        StructuralCalc.SharedState.WCoordY2 = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                                    End If
                                End If
                            End If

                            ' The label is drawn only when the fourth matching record is reached.
                            ' A room with fewer than four segments gets no label.
                            If j = 4 Then
                                ' Both branches of this WorkSentakuSyile test run the same drawing
                                ' steps.
                                If StructuralCalc.SharedState.WorkSentakuSyile = 5 Then
                                    If Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 2 Or Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 5 Then
                                        ' A value of 1 in column 14 of the fourth record
                                        ' suppresses the label; the text comes from column 5 of
                                        ' that same record.
                                        If Val(StructuralCalc.SharedState.CadData(cnt, 14)) <> 1 Then
                                            str = StructuralCalc.SharedState.CadData(cnt, 5)

                                            ' Mirroring Y lays the string out with its vertical
                                            ' axis opposite to the world axis. The second
                                            ' ScaleTransform(1, -1) below applies the same factor
                                            ' again and restores the original transform, so the
                                            ' two calls must stay paired.
                                            _graphics.ScaleTransform(1, -1)
                                            ' Center of the bounding box, floored by Int: X
                                            ' 100..300 and Y 200..400 give (200, 300).
                                            rm(1) = Int((Val(StructuralCalc.SharedState.WCoordX1) + Val(StructuralCalc.SharedState.WCoordX2)) / 2)
                                            rm(2) = Int((Val(StructuralCalc.SharedState.WCoordY1) + Val(StructuralCalc.SharedState.WCoordY2)) / 2)

                                            ' Measured with a 3000-unit layout width, so a longer
                                            ' name wraps before its size is taken.
                                            Picsize = _graphics.MeasureString(str, Font1, 3000, sf) 'str 文字列の長さ：文字数
                                            ' Top-left corner that centers the text, with y
                                            ' negated for the mirrored space. An 80 by 20 string
                                            ' at (200, 300) starts at (160, -310), which maps back
                                            ' to world y 310 down to 290. Math.Round rounds .5 to
                                            ' even.
                                            xs = rm(1) - Math.Round(Picsize.Width / 2, 0)
                                            ys = -rm(2) - Math.Round(Picsize.Height / 2, 0)
                                            _graphics.DrawString(str, Font1, Sbrs, xs, ys)
                                            _graphics.ScaleTransform(1, -1)

                                        End If
                                    End If
                                Else
                                    If Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 2 Or Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 5 Then
                                        If Val(StructuralCalc.SharedState.CadData(cnt, 14)) <> 1 Then
                                            str = StructuralCalc.SharedState.CadData(cnt, 5)

                                            _graphics.ScaleTransform(1, -1)
                                            rm(1) = Int((Val(StructuralCalc.SharedState.WCoordX1) + Val(StructuralCalc.SharedState.WCoordX2)) / 2)
                                            rm(2) = Int((Val(StructuralCalc.SharedState.WCoordY1) + Val(StructuralCalc.SharedState.WCoordY2)) / 2)

                                            Picsize = _graphics.MeasureString(str, Font1, 3000, sf) 'str 文字列の長さ：文字数
                                            xs = rm(1) - Math.Round(Picsize.Width / 2, 0)
                                            ys = -rm(2) - Math.Round(Picsize.Height / 2, 0)
                                            _graphics.DrawString(str, Font1, Sbrs, xs, ys)
                                            _graphics.ScaleTransform(1, -1)

                                        End If
                                    End If
                                End If
                            End If

                        End If
                    Next
                Next
            End If


            ' Three-sided rooms use type 5 records and keep the start point (columns 1 and 2) of
            ' each of the first three matches instead of a bounding box.
            If StructuralCalc.SharedState.LineCount > 0 And StructuralCalc.SharedState.Kaku3Count > 0 Then
                For i = 1 To StructuralCalc.SharedState.Kaku3Count  ' 開口3個室
                    j = 0
                    For cnt = 1 To StructuralCalc.SharedState.LineCount
                        If Val(StructuralCalc.SharedState.CadData(cnt, 9)) = i And _
                                Val(StructuralCalc.SharedState.CadData(cnt, 8)) = zu And _
                                Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 5 Then
                            j = j + 1
                            If j = 1 Then
                                ' 四隅決定
                                _pointXs(0) = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                _pointYs(0) = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                                ' The first start point is also copied into index 3 of _pointXs
                                ' and _pointYs; only indices 0 to 2 feed the label position here.
                                _pointXs(3) = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                _pointYs(3) = Val(StructuralCalc.SharedState.CadData(cnt, 2))

                            ElseIf j = 2 Then
                                _pointXs(1) = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                _pointYs(1) = Val(StructuralCalc.SharedState.CadData(cnt, 2))
                            ElseIf j = 3 Then
                                ' The third match completes the triangle and triggers the label.
                                ' Later matches for the same room are ignored, and a room with
                                ' fewer than three matches gets no label.
                                _pointXs(2) = Val(StructuralCalc.SharedState.CadData(cnt, 1))
                                _pointYs(2) = Val(StructuralCalc.SharedState.CadData(cnt, 2))

                                If StructuralCalc.SharedState.WorkSentakuSyile = 5 Then
                                    If Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 2 Or Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 5 Then
                                        If Val(StructuralCalc.SharedState.CadData(cnt, 14)) <> 1 Then
                                            str = StructuralCalc.SharedState.CadData(cnt, 5)

                                            _graphics.ScaleTransform(1, -1)
                                            ' The label center is the floored average of the three
                                            ' start points: (0,0), (300,0) and (0,300) give (100,
                                            ' 100).
                                            rm(1) = Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3)
                                            rm(2) = Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3)

                                            Picsize = _graphics.MeasureString(str, Font1, 3000, sf)
                                            'str 文字列の長さ：文字数
                                            xs = rm(1) - Math.Round(Picsize.Width / 2, 0)
                                            ' Same centering as for four-sided rooms, in the
                                            ' Y-mirrored space.
                                            ys = -rm(2) - Math.Round(Picsize.Height / 2, 0)

                                            _graphics.DrawString(str, Font1, Sbrs, xs, ys)
                                            ' Restores the transform before the scan moves to the
                                            ' next record.
                                            _graphics.ScaleTransform(1, -1)

                                        End If
                                    End If
                                Else
                                    If Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 2 Or Val(StructuralCalc.SharedState.CadData(cnt, 0)) = 5 Then
                                        If Val(StructuralCalc.SharedState.CadData(cnt, 14)) <> 1 Then
                                            str = StructuralCalc.SharedState.CadData(cnt, 5)

                                            _graphics.ScaleTransform(1, -1)
                                            rm(1) = Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3)
                                            rm(2) = Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3)

                                            Picsize = _graphics.MeasureString(str, Font1, 3000, sf)
                                            'str 文字列の長さ：文字数
                                            xs = rm(1) - Math.Round(Picsize.Width / 2, 0)
                                            ys = -rm(2) - Math.Round(Picsize.Height / 2, 0)

                                            _graphics.DrawString(str, Font1, Sbrs, xs, ys)
                                            _graphics.ScaleTransform(1, -1)

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        End If
        ' Released on every path, including when the menu item is unchecked or no room matched.
        Font1.Dispose()
        Sbrs.Dispose()
        sf.Dispose()
    End Sub

    ' 基準線表示（自社）
    Private Sub DrawLines()
        Dim i, j As Integer
        Dim rm(4) As Integer                        ' 座標
        ' Same gray as the label brush; the pen is disposed both on the early exit and after the
        ' loop.
        Dim DrawingPen1 As New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))

        ' With no records there is nothing to draw.
        If StructuralCalc.SharedState.LineCount = 0 Then DrawingPen1.Dispose() : Exit Sub
        For i = 1 To StructuralCalc.SharedState.LineCount
            ' Every type 2 or 5 record is stroked, whatever its floor in column 8 or room in
            ' column 9; all other types are skipped.
            If Val(StructuralCalc.SharedState.CadData(i, 0)) = 2 Or Val(StructuralCalc.SharedState.CadData(i, 0)) = 5 Then  ' 線分 or  開口
                For j = 1 To 4
                    ' Int floors the endpoints from columns 1 to 4 into rm(1) to rm(4), so 100.7
                    ' becomes 100 and -0.5 becomes -1. The integer DrawLine overload then receives
                    ' them as x1, y1, x2, y2.
                    rm(j) = Int(Val(StructuralCalc.SharedState.CadData(i, j)))
                Next
                ' Coordinates are given in world units, and the current _graphics transform maps
                ' them to the screen.
                _graphics.DrawLine(DrawingPen1, rm(1), rm(2), rm(3), rm(4))
            End If
        Next i
        DrawingPen1.Dispose()
    End Sub

End Class
End Namespace
