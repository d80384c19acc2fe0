' Draws the drawing entities of the floor below or above the current one as a dark olive backdrop,
' and separately draws a red dashed overlay of selected lines on the current floor. DrawEntities
' picks the floor from the three radio buttons and SharedState.Kaisu. It then walks one of three
' per-floor tables, DxfData1 to DxfData3, turning each row into a line, circle or text.
' DrawCurrentFloorHighlight walks SharedState.CadData instead, filtering rows by floor and kind.
' Both draw straight onto _graphics, so its transform at call time decides where stored
' coordinates land.
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 0 of each row holds the kind (1 line, 2 circle, 3 text), columns 1 to 4 hold numbers,
    ''' and column 6 holds a line-style code or, for text, the string itself; rows run from 1 to the
    ''' table's count. Only floors 1 to 3 have tables, so a computed floor of 0 or 4 draws nothing,
    ''' as does having no radio button checked, which leaves DspKaisu at 0.
    ''' </summary>
    Private Sub DrawEntities()
        Dim penColor As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 51, 0)))
        Dim textBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 51, 0)))
        Dim NowDsp(4) As Integer
        Dim i, j As Integer
        Dim myfont As Font
        Dim DspKaisu As Integer
        Dim moji As String = ""
        Dim fontSIZE As Integer = 250
        Dim PosX, PosY As Single
        Dim ssf As New StringFormat()
        Dim sz As SizeF

        ' Past a scaleFactor of 0.04 the size shrinks in proportion; for example, 0.08 gives
        ' Fix(250 * 0.5), about 125, while any factor at or below 0.04 keeps 250 as the ceiling.
        If SharedState.scaleFactor > 0.04 Then
            fontSIZE = Fix(fontSIZE * 0.04 / SharedState.scaleFactor)   'フォントのサイズを設定する
        End If
        myfont = New Font(Messages.hqg(), fontSIZE, FontStyle.Regular)


        If Me.RadioButton下階.Checked = True Then
            DspKaisu = SharedState.Kaisu - 1
        ElseIf Me.RadioButton当階.Checked = True Then
            ' The current floor has no backdrop, so everything created above is released before
            ' the early exit.
            myfont.Dispose()
            ssf.Dispose()
            textBrush.Dispose()
            penColor.Dispose()
            Exit Sub
        ElseIf Me.RadioButton上階.Checked = True Then
            DspKaisu = SharedState.Kaisu + 1
        End If

        If DspKaisu = 1 Then
            If SharedState.DxfData1count > 0 Then
                For i = 1 To SharedState.DxfData1count
                    ' Only codes 0 to 4 set a style; any other code leaves the pen with the
                    ' previous row's style, or solid for the first row.
                    If Val(SharedState.DxfData1(i, 6)) = 0 Then penColor.DashStyle = Drawing2D.DashStyle.Solid '実線
                    If Val(SharedState.DxfData1(i, 6)) = 1 Then penColor.DashStyle = Drawing2D.DashStyle.Dash '点線
                    If Val(SharedState.DxfData1(i, 6)) = 2 Then penColor.DashStyle = Drawing2D.DashStyle.Dot '点々
                    If Val(SharedState.DxfData1(i, 6)) = 3 Then penColor.DashStyle = Drawing2D.DashStyle.DashDot '点線
                    If Val(SharedState.DxfData1(i, 6)) = 4 Then penColor.DashStyle = Drawing2D.DashStyle.DashDotDot '長点線
                    If Val(SharedState.DxfData1(i, 0)) = 1 Then 'ラインの定義
                        For j = 1 To 4
                            ' Int floors rather than rounds, so -2.5 becomes -3, and Val yields 0
                            ' for a cell that does not begin with a number.
                            NowDsp(j) = Int(Val(SharedState.DxfData1(i, j)))
                        Next
                        Me._graphics.DrawLine(penColor, NowDsp(1), NowDsp(2), NowDsp(3), NowDsp(4))
                    ElseIf Val(SharedState.DxfData1(i, 0)) = 2 Then
                        ' Column 3 is the radius; the bounding box starts at centre minus radius
                        ' and is twice the radius wide and high, so centre (100, 200) with radius
                        ' 50 gives a 100 by 100 box at (50, 150).
                        For j = 1 To 3
                            NowDsp(j) = Int(Val(SharedState.DxfData1(i, j)))
                        Next
                        '                     中心点　　　　 幅　　　高さ
                        Me._graphics.DrawEllipse(penColor, NowDsp(1) - NowDsp(3), NowDsp(2) - NowDsp(3), NowDsp(3) * 2, NowDsp(3) * 2)
                    ElseIf Val(SharedState.DxfData1(i, 0)) = 3 Then
                        ' Negating the Y scale keeps the text upright under the current transform;
                        ' the matching call after drawing negates it back, and dropping either one
                        ' would mirror every later entity.
                        _graphics.ScaleTransform(1, -1)
                        ' Text height comes from column 3 and is scaled like the default size;
                        ' Font needs a size above zero, so a height that truncates below 1 is
                        ' raised to 1.
                        fontSIZE = Int(Val(SharedState.DxfData1(i, 3)))  'フォントのサイズを設定する
                        If SharedState.scaleFactor > 0.04 Then
                            fontSIZE = Fix(fontSIZE * 0.04 / SharedState.scaleFactor)   'フォントのサイズを設定する
                        End If
                        If fontSIZE < 1 Then fontSIZE = 1
                        ' The previous font is released before the per-row size replaces it, so
                        ' only one Font is held at a time.
                        myfont.Dispose()
                        myfont = New Font(Messages.hqg(), fontSIZE, FontStyle.Regular)
                        moji = SharedState.DxfData1(i, 6)
                        For j = 1 To 2
                            NowDsp(j) = Int(Val(SharedState.DxfData1(i, j)))
                        Next
                        ' Only the height is used; the 10000 width bound means long strings wrap
                        ' only beyond that width.
                        sz = Me._graphics.MeasureString(moji, myfont, 10000, ssf)
                        PosX = NowDsp(1)
                        ' Under the flipped axis the stored Y becomes -Y, and subtracting the
                        ' height puts the text's bottom edge on the stored point; for Y 500 and a
                        ' height of 40, drawing starts at -540.
                        PosY = (-NowDsp(2)) - CInt(sz.Height)
                        ' Strings whose length reaches SharedState.DxfCharCount are measured but
                        ' not drawn.
                        If Len(moji) < SharedState.DxfCharCount Then Me._graphics.DrawString(moji, myfont, textBrush, PosX, PosY)
                        _graphics.ScaleTransform(1, -1)
                    End If
                Next
            End If
        ElseIf DspKaisu = 2 Then
            ' The floor-2 and floor-3 branches repeat the floor-1 steps against their own tables,
            ' including the size clamp and the paired flips, so a change to one branch must be
            ' made in all three.
            If SharedState.DxfData2count > 0 Then
                For i = 1 To SharedState.DxfData2count
                    If Val(SharedState.DxfData2(i, 6)) = 0 Then penColor.DashStyle = Drawing2D.DashStyle.Solid '実線
                    If Val(SharedState.DxfData2(i, 6)) = 1 Then penColor.DashStyle = Drawing2D.DashStyle.Dash '点線
                    If Val(SharedState.DxfData2(i, 6)) = 2 Then penColor.DashStyle = Drawing2D.DashStyle.Dot '点々
                    If Val(SharedState.DxfData2(i, 6)) = 3 Then penColor.DashStyle = Drawing2D.DashStyle.DashDot '点線
                    If Val(SharedState.DxfData2(i, 6)) = 4 Then penColor.DashStyle = Drawing2D.DashStyle.DashDotDot '長点線
                    If Val(SharedState.DxfData2(i, 0)) = 1 Then 'ラインの定義
                        For j = 1 To 4
                            NowDsp(j) = Int(Val(SharedState.DxfData2(i, j)))
                        Next
                        Me._graphics.DrawLine(penColor, NowDsp(1), NowDsp(2), NowDsp(3), NowDsp(4))
                    ElseIf Val(SharedState.DxfData2(i, 0)) = 2 Then
                        For j = 1 To 3
                            NowDsp(j) = Int(Val(SharedState.DxfData2(i, j)))
                        Next
                        '                     中心点　　　　 幅　　　高さ
                        Me._graphics.DrawEllipse(penColor, NowDsp(1) - NowDsp(3), NowDsp(2) - NowDsp(3), NowDsp(3) * 2, NowDsp(3) * 2)
                    ElseIf Val(SharedState.DxfData2(i, 0)) = 3 Then
                        _graphics.ScaleTransform(1, -1)
                        fontSIZE = Int(Val(SharedState.DxfData2(i, 3)))  'フォントのサイズを設定する
                        If SharedState.scaleFactor > 0.04 Then
                            fontSIZE = Fix(fontSIZE * 0.04 / SharedState.scaleFactor)   'フォントのサイズを設定する
                        End If
                        If fontSIZE < 1 Then fontSIZE = 1
                        myfont.Dispose()
                        myfont = New Font(Messages.hqg(), fontSIZE, FontStyle.Regular)
                        moji = SharedState.DxfData2(i, 6)
                        For j = 1 To 2
                            NowDsp(j) = Int(Val(SharedState.DxfData2(i, j)))
                        Next
                        sz = Me._graphics.MeasureString(moji, myfont, 10000, ssf)
                        PosX = NowDsp(1)
                        PosY = (-NowDsp(2)) - CInt(sz.Height)
                        If Len(moji) < SharedState.DxfCharCount Then Me._graphics.DrawString(moji, myfont, textBrush, PosX, PosY)
                        _graphics.ScaleTransform(1, -1)
                    End If
                Next
            End If
        ElseIf DspKaisu = 3 Then
            If SharedState.DxfData3count > 0 Then
                For i = 1 To SharedState.DxfData3count
                    If Val(SharedState.DxfData3(i, 6)) = 0 Then penColor.DashStyle = Drawing2D.DashStyle.Solid '実線
                    If Val(SharedState.DxfData3(i, 6)) = 1 Then penColor.DashStyle = Drawing2D.DashStyle.Dash '点線
                    If Val(SharedState.DxfData3(i, 6)) = 2 Then penColor.DashStyle = Drawing2D.DashStyle.Dot '点々
                    If Val(SharedState.DxfData3(i, 6)) = 3 Then penColor.DashStyle = Drawing2D.DashStyle.DashDot '点線
                    If Val(SharedState.DxfData3(i, 6)) = 4 Then penColor.DashStyle = Drawing2D.DashStyle.DashDotDot '長点線
                    If Val(SharedState.DxfData3(i, 0)) = 1 Then 'ラインの定義
                        For j = 1 To 4
                            NowDsp(j) = Int(Val(SharedState.DxfData3(i, j)))
                        Next
                        Me._graphics.DrawLine(penColor, NowDsp(1), NowDsp(2), NowDsp(3), NowDsp(4))
                    ElseIf Val(SharedState.DxfData3(i, 0)) = 2 Then
                        For j = 1 To 3
                            NowDsp(j) = Int(Val(SharedState.DxfData3(i, j)))
                        Next
                        '                     中心点　　　　 幅　　　高さ
                        Me._graphics.DrawEllipse(penColor, NowDsp(1) - NowDsp(3), NowDsp(2) - NowDsp(3), NowDsp(3) * 2, NowDsp(3) * 2)
                    ElseIf Val(SharedState.DxfData3(i, 0)) = 3 Then
                        _graphics.ScaleTransform(1, -1)
                        fontSIZE = Int(Val(SharedState.DxfData3(i, 3)))  'フォントのサイズを設定する
                        If SharedState.scaleFactor > 0.04 Then
                            fontSIZE = Fix(fontSIZE * 0.04 / SharedState.scaleFactor)   'フォントのサイズを設定する
                        End If
                        If fontSIZE < 1 Then fontSIZE = 1
                        myfont.Dispose()
                        myfont = New Font(Messages.hqg(), fontSIZE, FontStyle.Regular)
                        moji = SharedState.DxfData3(i, 6)
                        For j = 1 To 2
                            NowDsp(j) = Int(Val(SharedState.DxfData3(i, j)))
                        Next
                        sz = Me._graphics.MeasureString(moji, myfont, 10000, ssf)
                        PosX = NowDsp(1)
                        PosY = (-NowDsp(2)) - CInt(sz.Height)
                        If Len(moji) < SharedState.DxfCharCount Then Me._graphics.DrawString(moji, myfont, textBrush, PosX, PosY)
                        _graphics.ScaleTransform(1, -1)
                    End If
                Next
            End If
        End If
        ' Reached on every path except the current-floor exit, which does its own cleanup.
        myfont.Dispose()
        ssf.Dispose()
        textBrush.Dispose()
        penColor.Dispose()
    End Sub

    ''' <summary>
    ''' Draws every CadData row whose column 8 equals SharedState.Kaisu and whose column 0 kind is
    ''' 10, taking columns 1 to 4 as the two endpoints; other rows are skipped.
    ''' </summary>
    Private Sub DrawCurrentFloorHighlight()
        Dim NowDsp(4) As Integer
        Dim i, j As Integer
        Dim pen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
        '-1 X1,Y1,X2,Y2  シンセツライン表示
        pen.DashStyle = Drawing2D.DashStyle.Dash
        ' The width is in the units of the current transform of _graphics, so its on-screen
        ' thickness follows that transform.
        pen.Width = 10 * 3

        'シンセツ補助ラインをプロットします
        If SharedState.LineCount <> 0 Then
            For i = 1 To SharedState.LineCount
                ' Val compares numerically, so a floor stored as "2.0" still matches floor 2, and
                ' a blank cell reads as 0.
                If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu Then
                    If Val(SharedState.CadData(i, 0)) = 10 Then
                        For j = 1 To 4
                            NowDsp(j) = Int(Val(SharedState.CadData(i, j)))
                        Next

                        Me._graphics.DrawLine(pen, NowDsp(1), NowDsp(2), NowDsp(3), NowDsp(4))
                    End If
                End If
            Next
        End If
        ' Released after the loop, including when LineCount is 0 and nothing was drawn.
        pen.Dispose()
    End Sub
End Class
End Namespace
