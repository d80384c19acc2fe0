' Draws room-name labels onto the CAD window's graphics, centring each name inside its room
' outline, but only while the room-name menu item is checked. Rooms come from the shared CadData
' table: quadrilaterals are kind-2 rows and triangles are kind-5 rows, grouped by the room index
' in column 9 and limited to rows whose column 8 equals SharedState.Kaisu. The quadrilateral pass
' builds a bounding box in SharedState's WCoord fields. The triangle pass gathers vertices in the
' form's _pointXs and _pointYs arrays, so both passes leave those shared values changed. Around
' each label the Y axis of _graphics is flipped and then flipped back, so text is drawn upright.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''============================================================================================================
    ''[機能]  cad窓に部屋名表示
    ''============================================================================================================
    Private Sub DrawRoomNames()
        Dim i, k, f As Integer
        Dim Brs As SolidBrush
        Dim mj As Font
        Dim ItNm As String = ""
        Dim wx, wy As Single
        Dim moji(4), kotei_moji_size As Integer
        Dim mstr As StringFormat
        Dim stSize As SizeF
        ' Every label uses one mid-grey brush, built from a VB RGB value converted through its OLE
        ' colour form.
        Brs = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(100, 100, 100)))  'RGBを文字色に変換 
        kotei_moji_size = 250
        ' The font shrinks in inverse proportion to scaleFactor once scaleFactor passes 0.04. For
        ' example, a scaleFactor of 0.08 gives Fix(250 * 0.04 / 0.08) = 125, while any scaleFactor
        ' at or below 0.04 keeps the size at 250.
        If SharedState.scaleFactor > 0.04 Then
            kotei_moji_size = Fix(kotei_moji_size * 0.04 / SharedState.scaleFactor)
        End If
        mj = New Font(Messages.hqg(), kotei_moji_size, FontStyle.Regular) '部屋名表示フォント設定
        mstr = New StringFormat
        ' When the menu item is unchecked nothing is drawn, but the brush, font and format are
        ' still created and disposed below.
        If 部屋名表示ToolStripMenuItem.Checked = True Then '部屋名プロット設定をしているときだけ
            If SharedState.LineCount > 0 And SharedState.Kaku4Count > 0 Then '部屋名１を文字列として表示
                ' For each room index k the whole table is scanned again, so the work grows with
                ' the room count times LineCount.
                For k = 1 To SharedState.Kaku4Count '座標（４角形）の軸数だけループ
                    ' f counts how many rows so far belong to room k; a quadrilateral label is
                    ' drawn at the fourth match and a triangle label at the third.
                    f = 0
                    For i = 1 To SharedState.LineCount '座標（４角形）の軸数の探索だけループ
                        If Val(SharedState.CadData(i, 9)) = k And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 2.0# Then '選択された４角形の軸を探す
                            f = f + 1
                            ' The first edge starts the bounding box, ordering its two endpoints
                            ' so that X1 and Y1 hold the smaller values.
                            If f = 1 Then
                                If Val(SharedState.CadData(i, 1)) <= Val(SharedState.CadData(i, 3)) Then
                                    SharedState.WCoordX1 = Val(SharedState.CadData(i, 1)) : SharedState.WCoordX2 = Val(SharedState.CadData(i, 3))
                                Else
                                    SharedState.WCoordX2 = Val(SharedState.CadData(i, 1)) : SharedState.WCoordX1 = Val(SharedState.CadData(i, 3))
                                End If
                                If Val(SharedState.CadData(i, 2)) <= Val(SharedState.CadData(i, 4)) Then
                                    SharedState.WCoordY1 = Val(SharedState.CadData(i, 2)) : SharedState.WCoordY2 = Val(SharedState.CadData(i, 4))
                                Else
                                    SharedState.WCoordY2 = Val(SharedState.CadData(i, 2)) : SharedState.WCoordY1 = Val(SharedState.CadData(i, 4))
                                End If
                            ElseIf f = 2 Or f = 3 Or f = 4 Then
                                ' Edges two to four only widen the box. For example, a box 0..500
                                ' and an edge from 800 to 200 on X widen X2 to 800 and leave X1 at
                                ' 0.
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
                            End If
                            ' The label is placed once the fourth edge is in. Any further matching
                            ' rows for the same k reach neither branch, so they neither change the
                            ' box nor draw again.
                            If f = 4 Then
                                If SharedState.WorkSentakuSyile = 5 Then
                                    If Val(SharedState.CadData(i, 0)) = 2.0# Or Val(SharedState.CadData(i, 0)) = 5.0# Then
                                        ' A value of 1 in column 14 hides the label for this room.
                                        ' The text comes from column 5 of the row that completed
                                        ' the shape.
                                        If Val(SharedState.CadData(i, 14)) <> 1.0# Then
                                            ItNm = SharedState.CadData(i, 5)
                                            ' This cancels the drawing surface's vertical flip so
                                            ' the text is not mirrored. Because of this, the Y
                                            ' position must be negated before drawing.
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転をもどす 
                                            ' Int rounds the centre down. For example, X from 0 to
                                            ' 1001 gives a centre of 500.
                                            moji(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) : moji(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                            stSize = _graphics.MeasureString(ItNm, mj, 3000, mstr)
                                            ' The text is centred on the box by subtracting half
                                            ' its measured size. For example, a centre of (1000,
                                            ' 500) and a 300 x 100 text size give wx = 850 and wy
                                            ' = -500 - 50 = -550 in the unflipped space.
                                            wx = moji(1) - Math.Round(stSize.Width / 2, 0) : wy = (-moji(2)) - Math.Round(stSize.Height / 2, 0)
                                            _graphics.DrawString(ItNm, mj, Brs, wx, wy)
                                            ' ScaleTransform multiplies the current transform, so
                                            ' applying (1, -1) a second time restores the flip
                                            ' that later drawing relies on.
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転
                                        End If
                                    End If
                                Else
                                    If Val(SharedState.CadData(i, 0)) = 2.0# Or Val(SharedState.CadData(i, 0)) = 5.0# Then
                                        If Val(SharedState.CadData(i, 14)) <> 1.0# Then
                                            ItNm = SharedState.CadData(i, 5)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転をもどす 
                                            ' Same bounding-box centre, with Int flooring each
                                            ' coordinate.
                                            moji(1) = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) : moji(2) = Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2)
                                            stSize = _graphics.MeasureString(ItNm, mj, 3000, mstr)
                                            ' Half of the measured size is subtracted on each
                                            ' axis, and the Y centre is negated to match the
                                            ' temporarily unflipped axis.
                                            wx = moji(1) - Math.Round(stSize.Width / 2, 0) : wy = (-moji(2)) - Math.Round(stSize.Height / 2, 0)
                                            _graphics.DrawString(ItNm, mj, Brs, wx, wy)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            End If
            If SharedState.LineCount > 0 And SharedState.Kaku3Count > 0 Then '部屋名３を文字列として表示
                For k = 1 To SharedState.Kaku3Count '座標（３角形）の軸数だけループ
                    f = 0
                    For i = 1 To SharedState.LineCount '座標（３角形）の軸数の探索だけループ
                        ' Triangle rooms use kind-5 rows, and only the start point (columns 1 and
                        ' 2) of each row is used as a vertex.
                        If Val(SharedState.CadData(i, 9)) = k And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 5.0# Then '選択された座標（３角形）の座標を探す
                            f = f + 1
                            If f = 1 Then
                                ' Slot 3 receives a copy of the first vertex. The label below uses
                                ' only slots 0 to 2.
                                _pointXs(0) = Val(SharedState.CadData(i, 1))
                                _pointYs(0) = Val(SharedState.CadData(i, 2))
                                _pointXs(3) = Val(SharedState.CadData(i, 1))
                                _pointYs(3) = Val(SharedState.CadData(i, 2))
                            ElseIf f = 2 Then
                                _pointXs(1) = Val(SharedState.CadData(i, 1))
                                _pointYs(1) = Val(SharedState.CadData(i, 2))
                            ElseIf f = 3 Then
                                _pointXs(2) = Val(SharedState.CadData(i, 1))
                                _pointYs(2) = Val(SharedState.CadData(i, 2))
                                ' The third vertex completes the triangle, so the label is drawn
                                ' here; fourth and later rows for the same k are ignored.
                                If SharedState.WorkSentakuSyile = 5 Then
                                    If Val(SharedState.CadData(i, 0)) = 2.0# Or Val(SharedState.CadData(i, 0)) = 5.0# Then
                                        If Val(SharedState.CadData(i, 14)) <> 1.0# Then
                                            ItNm = SharedState.CadData(i, 5)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転をもどす 
                                            ' The label goes at the vertex average. For example,
                                            ' (0,0), (300,0) and (0,300) give (100, 100); Int
                                            ' rounds negative averages toward minus infinity.
                                            moji(1) = Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3) : moji(2) = Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3)
                                            stSize = _graphics.MeasureString(ItNm, mj, 3000, mstr)
                                            ' Offsets and Y negation work as in the quadrilateral
                                            ' case, with a layout width of 3000 used for
                                            ' measuring.
                                            wx = moji(1) - Math.Round(stSize.Width / 2, 0) : wy = (-moji(2)) - Math.Round(stSize.Height / 2, 0)
                                            _graphics.DrawString(ItNm, mj, Brs, wx, wy)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転
                                        End If
                                    End If
                                Else
                                    If Val(SharedState.CadData(i, 0)) = 2.0# Or Val(SharedState.CadData(i, 0)) = 5.0# Then
                                        If Val(SharedState.CadData(i, 14)) <> 1.0# Then
                                            ItNm = SharedState.CadData(i, 5)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転をもどす 
                                            ' Same vertex-average placement, floored by Int.
                                            moji(1) = Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3) : moji(2) = Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3)
                                            stSize = _graphics.MeasureString(ItNm, mj, 3000, mstr)
                                            ' The text is centred on that point in the unflipped
                                            ' space, with Y negated.
                                            wx = moji(1) - Math.Round(stSize.Width / 2, 0) : wy = (-moji(2)) - Math.Round(stSize.Height / 2, 0)
                                            _graphics.DrawString(ItNm, mj, Brs, wx, wy)
                                            _graphics.ScaleTransform(1, -1) ' -1を掛けてｘ軸の反転
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next i
                Next
            End If
        End If
        ' Only the objects created in this routine are released; _graphics stays with its owner.
        mstr.Dispose()
        mj.Dispose()
        Brs.Dispose()
    End Sub
End Class
End Namespace
