' Draws the CAD plan onto the form's shared _graphics surface from rows of SharedState.CadData,
' where column 0 holds a numeric type code and columns 1 to 4 hold x1, y1, x2, y2 as text read
' through Val. DrawShapes walks rows 1 to SharedState.LineCount and draws bands, thick lines,
' squares or circles chosen by type code. DrawLabels labels only the row at _rowIndex, so that
' index must be set before the call, and it mirrors the y axis while drawing and restores it
' before returning.
Imports StructuralCalc

Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a caption from the row's type code, measures it, then places it by the segment's
    ''' direction: horizontal, vertical or diagonal, each with its own offsets in drawing units.
    ''' </summary>
    Private Sub DrawLabels()
        '************************************_
        '   柱梁芯々の寸法数字表示 20120607   _
        '************************************
        Dim Span As Double
        Dim MJICira As Double
        Dim KSFont As Font

        ' The size shrinks in proportion once scaleFactor passes 0.04, e.g. scaleFactor 0.08 gives
        ' Fix(220 * 0.04 / 0.08) = 110.
        Dim FsizePoint As Integer = 220
        If SharedState.scaleFactor > 0.04 Then
            FsizePoint = CInt(Fix(FsizePoint * 0.04 / SharedState.scaleFactor))
        End If
        KSFont = New Font(Messages.hqg, FsizePoint, FontStyle.Regular)

        Dim stf As New StringFormat
        Dim sba As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sx, sy As Single
        Dim sbr As SizeF
        Dim Kmes As String = ""

        ' For any other mode nothing is drawn, but the font, format and brush are still disposed
        ' at the end.
        If SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 4 Then

            ' Codes other than 71 to 75 leave Kmes empty, so an empty string is measured and
            ' drawn.
            If Val(SharedState.CadData(_rowIndex, 0)) = 71 Then
                Kmes = Messages.omt
            ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 72 Then
                Kmes = Messages.omu
            ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 73 Then
                Kmes = Messages.omv
            ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 74 Then
                Kmes = Messages.ixb
            ElseIf Val(SharedState.CadData(_rowIndex, 0)) = 75 Then
                Kmes = Messages.ixc

            End If
            '文字列を鏡像に写して描画してある為、文字を逆に描画
            _graphics.ScaleTransform(1.0F, -1.0F)


            '描画文字のサイズを取得
            sbr = _graphics.MeasureString(Kmes, KSFont, 3000, stf)
            ' Equal y1 and y2 means a horizontal member; with y flipped, the caption is centred on
            ' the mid x and its bottom sits 80 units above the line.
            If Val(SharedState.CadData(_rowIndex, 2)) = Val(SharedState.CadData(_rowIndex, 4)) Then
                '梁/水平
                sx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - (sbr.Width) / 2
                sy = -Val(SharedState.CadData(_rowIndex, 4)) - 80 - sbr.Height
                _graphics.DrawString(Kmes, KSFont, sba, sx, sy)

            ElseIf Val(SharedState.CadData(_rowIndex, 1)) = Val(SharedState.CadData(_rowIndex, 3)) Then
                '柱/垂直

                If SharedState.YWallTextDisplayChk = True Then
                    ' Both coordinates are truncated to one decimal place before they become the
                    ' rotation origin.
                    sx = Fix(Val(SharedState.CadData(_rowIndex, 3)) * 10) / 10
                    sy = Fix((-(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2) * 10) / 10
                    _graphics.TranslateTransform(sx, sy)
                    ' Turning -90 degrees at the midpoint lays the text along the vertical member,
                    ' centred on it and 80 units off its side.
                    _graphics.RotateTransform(-90)
                    _graphics.DrawString(Kmes, KSFont, sba, -(sbr.Width) / 2, -sbr.Height - 80)
                    ' The rotation is undone before the translation, in reverse order, so later
                    ' drawing uses the flipped-only transform again.
                    _graphics.RotateTransform(90)
                    _graphics.TranslateTransform(-sx, -sy)
                Else
                    ' Unrotated text ends 50 units left of the member and sits near its mid
                    ' height.
                    sx = Int(Val(SharedState.CadData(_rowIndex, 3)) - 50) - Math.Round(sbr.Width, 0)
                    sy = -Int((Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2) - 30 - Math.Round(sbr.Height / 2, 0)
                    _graphics.DrawString(Kmes, KSFont, sba, sx, sy)

                End If

            Else
                If SharedState.NanameMojiHyojiChk = True Then
                    ' Reached only when both x and y differ, so the divisor is never zero here.
                    MJICira = (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / (Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1)))
                    MJICira = Math.Atan(MJICira)
                    ' The angle is truncated to 0.1 degree, e.g. slope -2 gives atan = -63.43
                    ' degrees, so Span = -63.4, which the next step turns into 116.6.
                    Span = Fix(MJICira * 1800 / Math.PI) / 10

                    ' Angles strictly between -45 and -90 are moved up by 180 degrees; -45 itself
                    ' and positive angles stay as they are.
                    If Span < -45 And Span > -90 Then
                        Span = 180 + Span
                    End If

                    sx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                    sy = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2

                    _graphics.TranslateTransform(sx, sy)
                    ' The angle is negated because the y axis is mirrored at this point.
                    _graphics.RotateTransform(-Span)
                    _graphics.DrawString(Kmes, KSFont, sba, -(sbr.Width) / 2, -sbr.Height - 80)
                    _graphics.RotateTransform(Span)
                    _graphics.TranslateTransform(-sx, -sy)
                Else
                    ' Without rotation, a segment at least as wide as it is tall gets its caption
                    ' above the midpoint, ending at it when y1 < y2 and starting at it otherwise.
                    If Math.Abs(Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))) >= Math.Abs(Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))) Then
                        If Val(SharedState.CadData(_rowIndex, 2)) < Val(SharedState.CadData(_rowIndex, 4)) Then
                            sx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - (sbr.Width)
                            sy = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - sbr.Height
                            _graphics.DrawString(Kmes, KSFont, sba, sx, sy)
                        Else
                            sx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                            sy = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - sbr.Height
                            _graphics.DrawString(Kmes, KSFont, sba, sx, sy)
                        End If

                    Else
                        ' Steeper segments get the caption 50 units left of the midpoint, roughly
                        ' centred on its height.
                        sx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - 50 - (sbr.Width)
                        sy = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - (sbr.Height / 2)
                        _graphics.DrawString(Kmes, KSFont, sba, sx, sy)
                    End If
                End If
            End If
            ' A second scale by -1 cancels the first, so the caller gets back the transform it
            ' had.
            _graphics.ScaleTransform(1.0F, -1.0F)
        End If
        KSFont.Dispose()
        stf.Dispose()
        sba.Dispose()

    End Sub

    Private Sub RefreshView()

    End Sub

    ''' <summary>
    ''' Uses the raw CAD coordinates with no y flip, unlike DrawLabels; row 0 of CadData is never
    ''' read.
    ''' </summary>
    Private Sub DrawShapes()
        '********************
        '   CADデータの描画   *
        '********************
        Dim i As Integer
        Dim S() As Integer
        Dim ct As Object
        Dim dx, dy As Object
        Dim p As Integer
        Dim penCAD_KABE As Pen
        Dim sbr As SolidBrush
        Dim sp As Rectangle

        ' The pen and brush are shared by all rows, so each branch that draws with the pen sets
        ' its own width first.
        penCAD_KABE = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
        sbr = New SolidBrush(ColorTranslator.FromOle(RGB(100, 100, 100)))
        ' Slots 1 to 4 hold truncated coordinates and slots 5 and 6 the perpendicular offset; slot
        ' 0 is not used.
        ReDim S(6)

        '柱核作図
        '************************************
        If SharedState.LineCount = 0 Then
            penCAD_KABE.Dispose()
            sbr.Dispose()
            Exit Sub
        End If

        For i = 1 To SharedState.LineCount
            ' Set on every pass to the same KabeColorNO(3) value.
            main_bord.ForeColor = SharedState.KabeColorNO(3)

            ' In this mode only type 4 rows are drawn, as 150-unit-wide outlined bands, and all
            ' other codes are skipped.
            If SharedState.TaiShindanKOHO = 3 Then		'ピン接合の時
                If Val(SharedState.CadData(i, 0)) = 4 Then	'柱の時

                    penCAD_KABE.Width = 40

                    If Val(SharedState.CadData(i, 1)) = Val(SharedState.CadData(i, 3)) Then	'Ｘの値が等しい時
                        ' The band extends 75 units on each side of the member, and its length is
                        ' the truncated absolute difference of the end coordinates.
                        sp.X = Int(Val(SharedState.CadData(i, 1))) - 75
                        sp.Y = Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4))))
                        sp.Width = 150
                        sp.Height = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))))
                        _graphics.DrawRectangle(penCAD_KABE, sp)

                    ElseIf Val(SharedState.CadData(i, 2)) = Val(SharedState.CadData(i, 4)) Then	'Ｙの値が等しい時
                        sp.X = Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3))))
                        sp.Y = Int(Val(SharedState.CadData(i, 2))) - 75
                        sp.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))))
                        sp.Height = 150
                        _graphics.DrawRectangle(penCAD_KABE, sp)
                    Else

                        dx = Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))
                        dy = Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))
                        ' ct scales the direction to length 75, e.g. dx 300, dy 400 gives length
                        ' 500, ct 0.15, S(5) 45, S(6) 60, so the offset (60, -45) is perpendicular
                        ' and 75 long.
                        ct = 75 / Math.Sqrt(dx ^ 2 + dy ^ 2)
                        For p = 1 To 4
                            S(p) = Int(Val(SharedState.CadData(i, p)))	'座標の値を取得
                        Next p
                        S(5) = Int(dx * ct)
                        S(6) = Int(dy * ct)
                        ' The two long sides are the member shifted by plus and minus the offset;
                        ' the next two lines close the ends.
                        _graphics.DrawLine(penCAD_KABE, S(1) + S(6), S(2) - S(5), S(3) + S(6), S(4) - S(5))
                        _graphics.DrawLine(penCAD_KABE, S(1) - S(6), S(2) + S(5), S(3) - S(6), S(4) + S(5))
                        _graphics.DrawLine(penCAD_KABE, S(1) + S(6), S(2) - S(5), S(1) - S(6), S(2) + S(5))
                        _graphics.DrawLine(penCAD_KABE, S(3) + S(6), S(4) - S(5), S(3) - S(6), S(4) + S(5))
                    End If
                End If
            Else
                If Val(SharedState.CadData(i, 0)) = 4 Then	'柱の時
                    ' Otherwise a type 4 row is an 80-wide line with a 160 by 160 filled square
                    ' centred on each end.
                    penCAD_KABE.Width = 80
                    For p = 1 To 4
                        S(p) = Int(Val(SharedState.CadData(i, p)))	'座標の値を取得
                    Next p
                    _graphics.DrawLine(penCAD_KABE, S(1), S(2), S(3), S(4))
                    _graphics.FillRectangle(sbr, S(1) - 80, S(2) - 80, 160, 160)
                    _graphics.FillRectangle(sbr, S(3) - 80, S(4) - 80, 160, 160)

                ElseIf Val(SharedState.CadData(i, 0)) = 6 Then		'耐力壁の時
                    ' Only the first point is used, giving a single filled square.
                    For p = 1 To 2
                        S(p) = Int(Val(SharedState.CadData(i, p)))	'座標の値を取得
                    Next p
                    _graphics.FillRectangle(sbr, S(1) - 80, S(2) - 80, 160, 160)

                ElseIf Val(SharedState.CadData(i, 0)) = 8 Then
                    ' With the box checked and Kaisu equal to 1, type 8 rows draw nothing.
                    If Check非木造割増1.Checked = True And SharedState.Kaisu = 1 Then	'RC等の建物の場合
                    Else
                        penCAD_KABE.Width = 1
                        For p = 1 To 2
                            S(p) = Int(Val(SharedState.CadData(i, p)))	'座標の値を取得
                        Next p
                        ' A circle of radius 250 is centred on the point.
                        _graphics.DrawEllipse(penCAD_KABE, S(1) - 250, S(2) - 250, 500, 500)		'208.11.26.１回目の診断時は場合を分ける
                    End If

                ElseIf Val(SharedState.CadData(i, 0)) = 9 Then
                    penCAD_KABE.Width = 1
                    For p = 1 To 2
                        S(p) = Int(Val(SharedState.CadData(i, p)))	'座標の値を取得
                    Next p
                    ' A 560 by 560 outlined square is centred on the point.
                    _graphics.DrawRectangle(penCAD_KABE, S(1) - 280, S(2) - 280, 560, 560)	'200630現場確認結果 部屋作成
                End If
            End If
        Next i
        ' Disposed here and in the early exit, so the pen and brush are released on both paths.
        penCAD_KABE.Dispose()
        sbr.Dispose()
    End Sub

End Class
End Namespace
