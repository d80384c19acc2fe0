' Draws the axis grid lines and axis labels onto the CAD board from the shared axis table
' SharedState.SinData, then optionally computes intersections. DrawSinLabels first calls
' ResetCustomAxisNames, which may switch the label mode away from custom names, so the menu checks
' it reads afterwards are already settled. Each SinData row is either an X-direction axis (column
' 0 = 1) or a Y-direction axis (column 0 = 2). Grid lines drawn for partition work are also stored
' in SavedCadData, with _pendingLineCount as the row count. Text is drawn in a temporarily
' Y-flipped transform that is restored after every label.
Option Strict Off
Option Explicit On
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
	
    '図枠書き込み
	Private Sub DrawSinLabels()
		' Must run before any menu check below, because it can turn off the custom-name mode when
		' no row has a usable name.
		Call ResetCustomAxisNames()
		Dim SS As Integer
        Dim HaseiY As Integer
		Dim Rep_st As Integer
		Dim RepNo As Integer
		
		Dim StrPosY As String
		Dim SyuTenX As Single
		Dim SyuTenY As Single
		Dim StrPos As SizeF
		Dim MStrFormat As StringFormat
		Dim F1Pen As Pen
		Dim F2Brush As SolidBrush
		Dim FFont As Font
		Dim FFSize As Integer
		Dim JikuTen(4) As Integer
		Dim cnt As Integer
		
		
		' Font size is in drawing units. Above scale 0.04 it shrinks in inverse proportion so the
		' text keeps a fixed on-screen size; for example, scaleFactor 0.08 gives
		' Fix(300*0.04/0.08) = 150.
		FFSize = 300
		If SharedState.scaleFactor > 0.04 Then
            FFSize = Fix(FFSize * 0.04 / SharedState.scaleFactor)
		End If
		
		FFont = New Font(Messages.hqg(), FFSize, FontStyle.Bold)
		MStrFormat = New StringFormat
		
		' These first instances are disposed at the start of the first loop iteration and then
		' replaced per row. The Dispose calls after the loop release whichever pair is current.
		F1Pen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
		F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
		
        '寸法の数のループ
        If SharedState.SinCount <> 0 Then

        Dim Sw As String
        ' Board size is converted from pixels to drawing units; for example, an 800-pixel width at
        ' scaleFactor 0.1 gives 8000.
        Sw = Int(main_bord.Width / SharedState.scaleFactor)
        _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
        ' Rep_st and RepNo are the left and right edges, and SS and HaseiY the smaller and larger
        ' Y edges, of the visible area, shifted by the origin fractions GentenX and GentenY. With
        ' Sw 8000 and GentenX 0, Rep_st is -4000 and RepNo is 4000.
        Rep_st = Int(-Sw / 2 - Sw * SharedState.GentenX)
        RepNo = Int(Sw / 2 - Sw * SharedState.GentenX)
        HaseiY = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)
        SS = Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY)

        '軸寸法が操作パネルの画面にぶつかるのを避けるための処理
        If SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04 Then
        ElseIf SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045 Then
        ElseIf SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05 Then
        ElseIf SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055 Then
        ElseIf SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06 Then
        Else
            ' Reached only when scaleFactor is at or below the threshold for the current
            ' ScaleHyoji level (0.04 for level 0 up to 0.06 for level 4), or when ScaleHyoji is
            ' outside 0–4. The left and lower start edges then move inward by 45 pixels' worth,
            ' for example 1500 units at scaleFactor 0.03.
            Rep_st = Int(Rep_st + (45 / SharedState.scaleFactor))
            SS = Int(SS + (45 / SharedState.scaleFactor))

        End If


        ' Counts the grid lines stored in SavedCadData during this pass. Each stored row holds the
        ' line's end points in columns 1–4 and the floor number Kaisu in column 8.
        _pendingLineCount = 0


        For cnt = 1 To SharedState.SinCount
            ' Disposes the previous row's pen and brush before the branches below create new ones.
            F1Pen.Dispose()
            F2Brush.Dispose()
            If Val(SharedState.SinData(cnt, 0)) = 1 Then 'X軸方向の寸法データであるときの処理
                ' Colour is chosen by floor. Rows whose column 8 matches the current floor Kaisu,
                ' or is 5, are red when flagged for that floor (column 10 for floor 1, column 11
                ' for floor 2) and blue otherwise. Rows for another floor are green.
                If Val(SharedState.SinData(cnt, 8)) = SharedState.Kaisu Or Val(SharedState.SinData(cnt, 8)) = 5 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 10)) = 1 Then
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 11)) = 1 Then
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))


                    Else
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 255)))
                    End If
                Else
                    F1Pen = New Pen(ColorTranslator.FromOle(RGB(0, 125, 0)))

                    F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 125, 0)))
                End If

                F1Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                ' Lines are drawn only in work mode 8. With partition direction 2, only the X axes
                ' flagged for the current floor get a vertical line and a SavedCadData record.
                ' With direction 0, every X axis is drawn but none is recorded.
                If SharedState.WorkSentakuSyile = 8 And SharedState.FloorPartitionDirection = 2 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 10)) = 1 Then
                        JikuTen(1) = Int(Val(SharedState.SinData(cnt, 1)))
                        ' The line is drawn from 910 units past SS up to HaseiY, while the record
                        ' stores SS as its start.
                        _graphics.DrawLine(F1Pen, JikuTen(1), SS + 910, JikuTen(1), HaseiY)
                        _pendingLineCount = _pendingLineCount + 1
                        SavedCadData(_pendingLineCount, 1) = Val(SharedState.SinData(cnt, 1))
                        SavedCadData(_pendingLineCount, 2) = SS
                        SavedCadData(_pendingLineCount, 3) = Val(SharedState.SinData(cnt, 1))
                        SavedCadData(_pendingLineCount, 4) = HaseiY
                        SavedCadData(_pendingLineCount, 8) = SharedState.Kaisu
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 11)) = 1 Then

                        JikuTen(1) = Int(Val(SharedState.SinData(cnt, 1)))
                        _graphics.DrawLine(F1Pen, JikuTen(1), SS + 910, JikuTen(1), HaseiY)
                        _pendingLineCount = _pendingLineCount + 1
                        SavedCadData(_pendingLineCount, 1) = Val(SharedState.SinData(cnt, 1))
                        SavedCadData(_pendingLineCount, 2) = SS
                        SavedCadData(_pendingLineCount, 3) = Val(SharedState.SinData(cnt, 1))
                        SavedCadData(_pendingLineCount, 4) = HaseiY
                        SavedCadData(_pendingLineCount, 8) = SharedState.Kaisu
                    End If
                ElseIf SharedState.WorkSentakuSyile = 8 And SharedState.FloorPartitionDirection = 0 Then
                    JikuTen(1) = Int(Val(SharedState.SinData(cnt, 1)))
                    _graphics.DrawLine(F1Pen, JikuTen(1), SS + 910, JikuTen(1), HaseiY)
                End If
                '寸法値の表示処理
                'X軸の画像表示処理

                If 任意軸名ToolStripMenuItem.Checked = True Then
                    ' Custom mode uses column 18, where the placeholder Messages.П() means no
                    ' name. Default mode prefixes column 9 with Messages.ist(). Otherwise,
                    ' XAxisLabel 0 does the same, 3 uses column 9 bare, and any other value
                    ' converts it through JikumeiHenko.
                    If SharedState.SinData(cnt, 18) = Messages.П() Then
                        StrPosY = ""
                    Else
                        StrPosY = SharedState.SinData(cnt, 18)
                    End If
                ElseIf デフォルトToolStripMenuItem.Checked = True Then
                    StrPosY = Messages.ist() & SharedState.SinData(cnt, 9)
                Else
                    If SharedState.XAxisLabel = 0 Then
                        StrPosY = Messages.ist() & SharedState.SinData(cnt, 9)
                    ElseIf SharedState.XAxisLabel = 3 Then
                        StrPosY = SharedState.SinData(cnt, 9)
                    Else
                        ' JikumeiHenko reads AxisDirection and AxisNameNumber and leaves its
                        ' result in JikuNameHen, so both must be set before the call.
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = SharedState.SinData(cnt, 9)
                        SharedState.JikumeiHenko()
                        StrPosY = SharedState.JikuNameHen

                    End If
                End If
                '座標のYを反転する

                _graphics.ScaleTransform(1, -1)
                ' The text is measured after flipping the Y axis so it draws upright. Y
                ' coordinates are therefore negated while flipped, and the transform is flipped
                ' back after drawing.
                StrPos = _graphics.MeasureString(StrPosY, FFont, 4000, MStrFormat)


                ' Centres the label on the axis; for example, axis x 3000 with a 400-unit text
                ' width gives SyuTenX 2800.
                SyuTenX = Int(Val(SharedState.SinData(cnt, 1))) - Math.Round(StrPos.Width / 2, 0)


                ' Places the label at the SS edge with a 200-unit gap, negated for the flipped
                ' transform.
                SyuTenY = -SS - Math.Round(StrPos.Height, 0) - 200

                _graphics.DrawString(StrPosY, FFont, F2Brush, SyuTenX, SyuTenY)

                _graphics.ScaleTransform(1, -1)
                ' The second label is the dimension value for the current floor, from column 5 on
                ' floor 1 or column 6 on floor 2, drawn in red. A zero value jumps to the end of
                ' the iteration, so nothing more is drawn for this row.
                If Val(SharedState.SinData(cnt, 8)) = SharedState.Kaisu Or Val(SharedState.SinData(cnt, 8)) = 5 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 5)) <> 0 Then

                        If 任意軸名ToolStripMenuItem.Checked = True Then
                            If SharedState.SinData(cnt, 18) = Messages.П() Then
                                StrPosY = ""
                            Else
                                StrPosY = SharedState.SinData(cnt, 18)
                            End If
                        ElseIf デフォルトToolStripMenuItem.Checked = True Then
                            StrPosY = SharedState.SinData(cnt, 5)
                        Else
                            If SharedState.XAxisLabel = 0 Or SharedState.XAxisLabel = 3 Then
                                StrPosY = SharedState.SinData(cnt, 5)
                            Else
                                SharedState.AxisDirection = 1
                                SharedState.AxisNameNumber = SharedState.SinData(cnt, 5)
                                SharedState.JikumeiHenko()
                                StrPosY = SharedState.JikuNameHen

                            End If
                        End If
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 6)) <> 0 Then

                        If 任意軸名ToolStripMenuItem.Checked = True Then
                            If SharedState.SinData(cnt, 18) = Messages.П() Then
                                StrPosY = ""
                            Else
                                StrPosY = SharedState.SinData(cnt, 18)
                            End If
                        ElseIf デフォルトToolStripMenuItem.Checked = True Then
                            StrPosY = SharedState.SinData(cnt, 6)
                        Else
                            If SharedState.XAxisLabel = 0 Or SharedState.XAxisLabel = 3 Then
                                StrPosY = SharedState.SinData(cnt, 6)
                            Else
                                SharedState.AxisDirection = 1
                                SharedState.AxisNameNumber = SharedState.SinData(cnt, 6)
                                SharedState.JikumeiHenko()
                                StrPosY = SharedState.JikuNameHen

                            End If
                        End If
                    Else
                        GoTo SiaL1

                    End If
                    _graphics.ScaleTransform(1, -1)
                    ' The brush is replaced so the value is red whatever colour the axis label
                    ' used.
                    F2Brush.Dispose()
                    F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))

                    StrPos = _graphics.MeasureString(StrPosY, FFont, 4000, MStrFormat)


                    SyuTenX = Int(Val(SharedState.SinData(cnt, 1))) - Math.Round(StrPos.Width / 2, 0)

                    ' An offset of 500 instead of 200 keeps the value label 300 units away from
                    ' the axis label, on the same side of SS.
                    SyuTenY = -SS - Math.Round(StrPos.Height, 0) - 500
                    _graphics.DrawString(StrPosY, FFont, F2Brush, SyuTenX, SyuTenY)


                    _graphics.ScaleTransform(1, -1)
                End If


            ElseIf Val(SharedState.SinData(cnt, 0)) = 2 Then  'Y軸方向の寸法データであるときの処理

                If Val(SharedState.SinData(cnt, 8)) = SharedState.Kaisu Or Val(SharedState.SinData(cnt, 8)) = 5 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 10)) = 1 Then
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 11)) = 1 Then
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))


                    Else
                        F1Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))

                        F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 255)))
                    End If
                Else
                    F1Pen = New Pen(ColorTranslator.FromOle(RGB(0, 125, 0)))

                    F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 125, 0)))
                End If
                F1Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                ' Horizontal lines use partition direction 1 (flagged axes, recorded) or 0 (all Y
                ' axes, not recorded). Each runs from 910 units right of Rep_st to RepNo, while
                ' the record stores Rep_st as its start.
                If SharedState.WorkSentakuSyile = 8 And SharedState.FloorPartitionDirection = 1 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 10)) = 1 Then
                        JikuTen(2) = Int(Val(SharedState.SinData(cnt, 2)))

                        _graphics.DrawLine(F1Pen, Rep_st + 910, JikuTen(2), RepNo, JikuTen(2))
                        _pendingLineCount = _pendingLineCount + 1
                        SavedCadData(_pendingLineCount, 1) = Rep_st
                        SavedCadData(_pendingLineCount, 2) = Val(SharedState.SinData(cnt, 2))
                        SavedCadData(_pendingLineCount, 3) = RepNo
                        SavedCadData(_pendingLineCount, 4) = Val(SharedState.SinData(cnt, 2))
                        SavedCadData(_pendingLineCount, 8) = SharedState.Kaisu
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 11)) = 1 Then
                        JikuTen(2) = Int(Val(SharedState.SinData(cnt, 2)))
                        _graphics.DrawLine(F1Pen, Rep_st + 910, JikuTen(2), RepNo, JikuTen(2))
                        _pendingLineCount = _pendingLineCount + 1
                        SavedCadData(_pendingLineCount, 1) = Rep_st
                        SavedCadData(_pendingLineCount, 2) = Val(SharedState.SinData(cnt, 2))
                        SavedCadData(_pendingLineCount, 3) = RepNo
                        SavedCadData(_pendingLineCount, 4) = Val(SharedState.SinData(cnt, 2))
                        SavedCadData(_pendingLineCount, 8) = SharedState.Kaisu
                    End If
                ElseIf SharedState.WorkSentakuSyile = 8 And SharedState.FloorPartitionDirection = 0 Then

                    JikuTen(2) = Int(Val(SharedState.SinData(cnt, 2)))
                    _graphics.DrawLine(F1Pen, Rep_st + 910, JikuTen(2), RepNo, JikuTen(2))
                End If
                If 任意軸名ToolStripMenuItem.Checked = True Then
                    If SharedState.SinData(cnt, 18) = Messages.П() Then
                        StrPosY = ""
                    Else
                        StrPosY = SharedState.SinData(cnt, 18)
                    End If
                ElseIf デフォルトToolStripMenuItem.Checked = True Then
                    ' Same label rules as for X axes, but using YAxisLabel, the Messages.isu()
                    ' prefix, and AxisDirection 2 for conversion.
                    StrPosY = Messages.isu() & SharedState.SinData(cnt, 9)
                Else
                    If SharedState.YAxisLabel = 0 Then
                        StrPosY = Messages.isu() & SharedState.SinData(cnt, 9)
                    ElseIf SharedState.YAxisLabel = 3 Then
                        StrPosY = SharedState.SinData(cnt, 9)
                    Else
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.SinData(cnt, 9)
                        SharedState.JikumeiHenko()
                        StrPosY = SharedState.JikuNameHen

                    End If
                End If

                _graphics.ScaleTransform(1, -1)
                StrPos = _graphics.MeasureString(StrPosY, FFont, 4000, MStrFormat)
                ' Y-axis labels sit 100 units in from the left edge and are centred vertically on
                ' the axis. For example, axis y 2000 with text height 300 gives SyuTenY -2150 in
                ' the flipped transform.
                SyuTenX = Rep_st + 100

                SyuTenY = -Int(Val(SharedState.SinData(cnt, 2))) - Math.Round(StrPos.Height / 2, 0)
                _graphics.DrawString(StrPosY, FFont, F2Brush, SyuTenX, SyuTenY)


                _graphics.ScaleTransform(1, -1)
                If Val(SharedState.SinData(cnt, 8)) = SharedState.Kaisu Or Val(SharedState.SinData(cnt, 8)) = 5 Then
                    If SharedState.Kaisu = 1 And Val(SharedState.SinData(cnt, 5)) <> 0 Then

                        If 任意軸名ToolStripMenuItem.Checked = True Then
                            If SharedState.SinData(cnt, 18) = Messages.П() Then
                                StrPosY = ""
                            Else
                                StrPosY = SharedState.SinData(cnt, 18)
                            End If
                        ElseIf デフォルトToolStripMenuItem.Checked = True Then
                            StrPosY = SharedState.SinData(cnt, 5)
                        Else
                            If SharedState.YAxisLabel = 0 Or SharedState.YAxisLabel = 3 Then
                                StrPosY = SharedState.SinData(cnt, 5)
                            Else
                                SharedState.AxisDirection = 2
                                SharedState.AxisNameNumber = SharedState.SinData(cnt, 5)
                                SharedState.JikumeiHenko()
                                StrPosY = SharedState.JikuNameHen

                            End If
                        End If
                    ElseIf SharedState.Kaisu = 2 And Val(SharedState.SinData(cnt, 6)) <> 0 Then

                        If 任意軸名ToolStripMenuItem.Checked = True Then
                            If SharedState.SinData(cnt, 18) = Messages.П() Then
                                StrPosY = ""
                            Else
                                StrPosY = SharedState.SinData(cnt, 18)
                            End If
                        ElseIf デフォルトToolStripMenuItem.Checked = True Then
                            StrPosY = SharedState.SinData(cnt, 6)
                        Else
                            If SharedState.YAxisLabel = 0 Or SharedState.YAxisLabel = 3 Then
                                StrPosY = SharedState.SinData(cnt, 6)
                            Else
                                SharedState.AxisDirection = 2
                                SharedState.AxisNameNumber = SharedState.SinData(cnt, 6)
                                SharedState.JikumeiHenko()
                                StrPosY = SharedState.JikuNameHen

                            End If
                        End If
                    Else
                        GoTo SiaL1
                    End If

                    _graphics.ScaleTransform(1, -1)
                    F2Brush.Dispose()
                    F2Brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))

                    StrPos = _graphics.MeasureString(StrPosY, FFont, 4000, MStrFormat)
                    ' The value label sits 500 units further right than the axis label at Rep_st +
                    ' 100.
                    SyuTenX = Rep_st + 600

                    SyuTenY = -Int(Val(SharedState.SinData(cnt, 2))) - Math.Round(StrPos.Height / 2, 0)
                    _graphics.DrawString(StrPosY, FFont, F2Brush, SyuTenX, SyuTenY)

                    _graphics.ScaleTransform(1, -1)

                End If
            End If


' Target of the zero-value skips. Rows whose column 0 is neither 1 nor 2 also fall through to here
' without drawing anything.
SiaL1:

Next cnt
        End If
        ' Releases the pen and brush of the last row, or the initial pair when there are no rows,
        ' together with the font and format.
        F1Pen.Dispose()
        F2Brush.Dispose()
        FFont.Dispose()
        MStrFormat.Dispose()
            ' Intersections are computed only for point style 2, after all lines and labels are
            ' drawn.
            If SharedState.PointStyle = 2 Then
                Call ComputeIntersections()

            End If
	End Sub
	
	''' <summary>
	''' Turns off custom axis naming when no SinData row has a usable name in column 18, falling
	''' back to the environment-settings label mode and telling the user. It does nothing unless
	''' custom mode is on, and also does nothing in work mode 2 with style 6 or when there are no
	''' rows.
	''' </summary>
	Private Sub ResetCustomAxisNames()
		Dim cnt As Integer
		Dim JikuName As String
		JikuName = ""
		If 任意軸名ToolStripMenuItem.Checked = False Then
			Exit Sub
		End If
		
		If SharedState.WorkSentakuSyile = 2 And SharedState.WorkStyle = 6 Then
			Exit Sub
		End If

        If SharedState.SinCount = 0 Then Exit Sub

        For cnt = 1 To SharedState.SinCount
            JikuName = ""
            JikuName = SharedState.SinData(cnt, 18)

            ' A row counts as named only if column 18 is neither the placeholder nor blank. The
            ' first such row ends the scan early, leaving cnt at or below SinCount.
            If JikuName = Messages.П() Or Trim(JikuName) = "" Then
            Else
                Exit For
            End If
        Next cnt
        ' A completed loop leaves cnt at SinCount + 1 (for example, 4 after three unnamed rows),
        ' which signals that no name was found.
        If cnt > SharedState.SinCount Then
            環境設定内容ToolStripMenuItem.Checked = True
            任意軸名ToolStripMenuItem.Checked = False
            デフォルトToolStripMenuItem.Checked = False
            MessageBox.Show(Messages.oky(), Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If
    End Sub
End Class
End Namespace
