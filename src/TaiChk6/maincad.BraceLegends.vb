' Works out which axis-line label, if any, lies under a click on the plan board, and rebuilds the
' brace legend panel on the main form. CheckLabelHit walks every stored axis line in
' SharedState.SinData. For each one it recomputes where the name text sits and sets LabelHit when
' the click point (ClickX, BaseOffset) falls inside that text box. In work styles 21 and 22 it
' also sets LabelHit when the click falls near the line itself. The ShowBraceLegend variants fill
' the same GroupBox54/Panel筋かい表 legend with different captions, colours and row layouts, after
' hiding the floor labels and line shapes. Two small helpers decode the stored work password from
' Base64 and warn when lines exist without any type-9 CAD row.
Imports System.Text
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "mainフォーム（↓追加)"

    ''' <summary>
    ''' Tests the click point, ClickX horizontally and BaseOffset vertically in board units, and
    ''' leaves the answer in LabelHit for the caller. A hit on any axis label's text box counts. So
    ''' does, after DispatchPointStyle, a click within SakuzuGosa of a matching line in work styles
    ''' 21 or 22.
    ''' </summary>
    Private Sub CheckLabelHit()

        Dim flen(4) As Integer, labelFont As Font
        Dim Cn As Integer, Cn1 As Integer, i As Integer
        ' The label font shrinks as the zoom grows past 0.04, so the text keeps about the same
        ' size on screen. At scaleFactor 0.08, hsize = Fix(300 * 0.04 / 0.08) = 150; at 0.04 or
        ' below it stays 300.
        Dim hsize As Integer = 300
        If SharedState.scaleFactor > 0.04 Then
            hsize = Fix(hsize * 0.04 / SharedState.scaleFactor)
        End If
        labelFont = New Font(Messages.hqg(), hsize, FontStyle.Bold)
        Dim ｚp0 As Single, ｚp1 As Single
        Dim sf As New StringFormat()
        ' Cleared before the early exit, so an empty line list always reports no hit.
        LabelHit = False

        'サイン数値表示したデータがあるとき
        If SharedState.SinCount = 0 Then labelFont.Dispose() : sf.Dispose() : Exit Sub
        'Sin数値表示
        For Cn = 1 To SharedState.SinCount
            ' The visible board size in board units is its pixel size divided by scaleFactor. The
            ' four rsz values are the view's edges, shifted by the origin fractions GentenX and
            ' GentenY. JikuName holds the width only until the label text replaces it below.
            Dim JikuName As String = Int(main_bord.Width / SharedState.scaleFactor)
            _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)

            Dim rszX1 As Integer = Int(-JikuName / 2 - JikuName * SharedState.GentenX)
            Dim rszX2 As Integer = Int(JikuName / 2 - JikuName * SharedState.GentenX)
            Dim rszY1 As Integer = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)
            Dim rszY2 As Integer = Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY)

            ' Each ScaleHyoji mode from 0 to 4 has its own zoom threshold, rising from 0.04 to
            ' 0.06. At or below that threshold, or for any other mode value, rszX1 and rszY2 move
            ' by 45 / scaleFactor. For example, at scaleFactor 0.03 they move by 1500 board units.
            If (SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04) Then
            ElseIf (SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045) Then
            ElseIf (SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05) Then
            ElseIf (SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055) Then
            ElseIf (SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06) Then
            Else
                rszX1 = Int(rszX1 + 45 / SharedState.scaleFactor)
                rszY2 = Int(rszY2 + 45 / SharedState.scaleFactor)
            End If

            ' Type 1 lines keep their position in column 1, and their label is centred on it near
            ' the rszY2 edge. Type 2 lines use column 2 and are labelled at the left edge. Column
            ' 9 feeds the default name and column 18 holds a user-set name.
            If SharedState.SinData(Cn, 0) = 1 Then

                ' Name choice order: a custom name comes first, with the Messages.П() value
                ' counting as blank. Next is the default prefix plus column 9. Otherwise
                ' XAxisLabel decides: 0 adds the prefix, 3 uses column 9 bare, and anything else
                ' goes through JikumeiHenko.
                If (任意軸名ToolStripMenuItem.Checked = True) Then
                    If (SharedState.SinData(Cn, 18) = Messages.П()) Then
                        JikuName = ""
                    Else
                        JikuName = SharedState.SinData(Cn, 18)
                    End If
                Else
                    If (デフォルトToolStripMenuItem.Checked = True) Then
                        JikuName = Messages.ist & SharedState.SinData(Cn, 9)
                    Else
                        If (SharedState.XAxisLabel = 0) Then
                            JikuName = Messages.ist & SharedState.SinData(Cn, 9)
                        ElseIf (SharedState.XAxisLabel = 3) Then
                            JikuName = SharedState.SinData(Cn, 9)
                        Else
                            'ここから追加
                            SharedState.AxisDirection = 1
                            ' Both SharedState inputs are set before JikumeiHenko runs, and the
                            ' result is read from JikuNameHen afterwards. AxisDirection is 1 in
                            ' this branch.
                            SharedState.AxisNameNumber = SharedState.SinData(Cn, 9)
                            SharedState.JikumeiHenko()
                            JikuName = SharedState.JikuNameHen
                            'ここまで
                        End If
                    End If
                End If

                ' The text is measured under a flipped Y axis, and the second ScaleTransform
                ' restores the canvas because two flips cancel. The box's left edge is the line
                ' position minus half the text width. Its vertical position is 200 units plus the
                ' text height beyond -rszY2. A line at 6000 with text 400 wide gives a box from
                ' 5800 to 6200.
                Canvas.ScaleTransform(1.0F, -1.0F)
                Dim textSize As SizeF = Canvas.MeasureString(JikuName, labelFont, 4000, sf)
                'Posを変換
                ｚp0 = Int(Val(SharedState.SinData(Cn, 1))) - Math.Round(textSize.Width / 2.0F, 0)
                ｚp1 = -rszY2 - Math.Round(textSize.Height, 0) - 200
                Canvas.ScaleTransform(1.0F, -1.0F)

                'クリック位置のとき
                If BaseOffset >= -ｚp1 - textSize.Height And _
                BaseOffset <= -ｚp1 And _
                    ClickX >= ｚp0 And _
                    ClickX <= ｚp0 + textSize.Width Then
                    ' Reached when BaseOffset lies in [-ｚp1 - height, -ｚp1] and ClickX in [ｚp0,
                    ' ｚp0 + width], ends included. The loop keeps going after a hit, so later
                    ' lines are still measured.
                    LabelHit = True
                End If
            ElseIf SharedState.SinData(Cn, 0) = 2 Then

                ' Same naming order as the type 1 branch, but using the Messages.isu prefix and
                ' the YAxisLabel setting.
                If (任意軸名ToolStripMenuItem.Checked = True) Then
                    If (SharedState.SinData(Cn, 18) = Messages.П()) Then
                        JikuName = ""
                    Else
                        JikuName = SharedState.SinData(Cn, 18)
                    End If
                Else
                    If (デフォルトToolStripMenuItem.Checked = True) Then
                        JikuName = Messages.isu & SharedState.SinData(Cn, 9)
                    Else
                        If (SharedState.YAxisLabel = 0) Then
                            JikuName = Messages.isu & SharedState.SinData(Cn, 9)
                        ElseIf (SharedState.YAxisLabel = 3) Then
                            JikuName = SharedState.SinData(Cn, 9)
                        Else
                            'ここから追加
                            SharedState.AxisDirection = 2
                            ' Same call sequence as the type 1 branch, with AxisDirection set to
                            ' 2.
                            SharedState.AxisNameNumber = SharedState.SinData(Cn, 9)
                            SharedState.JikumeiHenko()
                            JikuName = SharedState.JikuNameHen
                            'ここまで
                        End If

                    End If
                End If

                ' The box starts 100 units right of rszX1 and is centred vertically on the column
                ' 2 position. A line at 4000 with text 300 high gives ｚp1 = -4150, so BaseOffset
                ' from 3850 to 4150 hits.
                Canvas.ScaleTransform(1.0F, -1.0F)
                Dim textSize As SizeF = Canvas.MeasureString(JikuName, labelFont, 4000, sf)
                'Posを変換
                ｚp0 = rszX1 + 100
                ｚp1 = -Int(Val(SharedState.SinData(Cn, 2))) - Math.Round(textSize.Height / 2.0F, 0)
                Canvas.ScaleTransform(1.0F, -1.0F)

                'クリック位置のとき
                If BaseOffset >= -ｚp1 - textSize.Height And _
                    BaseOffset <= -ｚp1 And _
                        ClickX >= ｚp0 And _
                        ClickX <= ｚp0 + textSize.Width Then
                    LabelHit = True
                End If
            End If

        Next Cn
        ' The font and StringFormat are disposed on both exit paths, here and in the early return
        ' above.
        labelFont.Dispose()
        sf.Dispose()

        ' A label hit takes priority; the line-proximity test below runs only when no label was
        ' under the click.
        If LabelHit = True Then Exit Sub

        ' WorkStyle is read only after DispatchPointStyle has run.
        DispatchPointStyle()

        ' Style 22 tests type 1 lines against ClickX, and style 21 tests type 2 lines against
        ' BaseOffset, each within ±SakuzuGosa inclusive. A line at 3000 with SakuzuGosa 50 accepts
        ' 2950 to 3050. The first match ends the method.
        If SharedState.WorkStyle = 22 Then
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 1) - SharedState.SakuzuGosa <= ClickX And (SharedState.SinData(i, 1) + SharedState.SakuzuGosa >= ClickX) Then
                    LabelHit = True
                    Exit Sub
                End If
            Next
        ElseIf SharedState.WorkStyle = 21 Then
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 2) - SharedState.SakuzuGosa <= BaseOffset And (SharedState.SinData(i, 2) + SharedState.SakuzuGosa >= BaseOffset) Then
                    LabelHit = True
                    Exit Sub
                End If
            Next
        End If

    End Sub


    Private Sub ResetLayout()

    End Sub

    Private Sub DecodeStoredText()

        ' The stored value is Base64 text and is replaced in place by its UTF-8 decoding, so a
        ' second call would decode the result again. Convert.FromBase64String throws
        ' FormatException on text that is not valid Base64.
        Dim b64pass = SharedState.WorkPasswordE
        Dim bpw = Convert.FromBase64String(b64pass)
        SharedState.WorkPasswordE = Encoding.UTF8.GetString(bpw)


    End Sub

    ''' <summary>
    ''' Warns only when both line lists are non-empty and no CadData row has type 9. An empty list
    ''' or any type-9 row returns without a message.
    ''' </summary>
    Private Sub ShowNoDataWarning()
        Dim Cn As Integer


        '元データがある場合
        If SharedState.LineCount = 0 Then Exit Sub
        If SharedState.SinCount = 0 Then Exit Sub
        'Bordが１つでもあればＯＫ
        For Cn = 1 To SharedState.LineCount
            If SharedState.CadData(Cn, 0) = 9 Then Exit Sub
        Next

        MessageBox.Show(Messages.ojk, Messages.ojl, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub
    ''' <summary>
    ''' First brace legend: four equal rows, each 68 wide at Left 10, with BraceCountLabel hidden.
    ''' The group box stays hidden while the floor labels, LineShape3 to 14 and the sizes are reset,
    ''' then is shown again.
    ''' </summary>
    Private Sub ShowBraceLegendA()

        '筋かい表示

        GroupBox54.Visible = False
        Me.Label筋かい階１.Visible = False
        Me.Label筋かい階２.Visible = False
        Me.Label筋かい階３.Visible = False
        Me.Label筋かい階４.Visible = False

        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        ' Fixed heights suit a four-row legend. The panel is pinned to the top-right corner of
        ' main_bord, so it follows the board's current size and position.
        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.ojg
        Me.Label筋かい数１.Text = Messages.ojh
        Me.Label筋かい数２.Text = Messages.oji
        Me.Label筋かい数３.Text = Messages.ojj
        Me.Label筋かい数４.Text = Messages.П

        '色
        Me.Label筋かい数１.BackColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        ' RGB builds an OLE colour value, so ColorTranslator.FromOle gives exactly the listed red,
        ' green, blue triple; 208,208,208 is a light grey.
        Me.Label筋かい数２.BackColor = ColorTranslator.FromOle(RGB(0, 192, 0))
        Me.Label筋かい数３.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))
        Me.Label筋かい数４.BackColor = ColorTranslator.FromOle(RGB(208, 208, 208))

        ' Left and Width are set on every row because ShowBraceLegendB narrows row two; setting
        ' them here undoes that.
        Me.Label筋かい数１.Left = 10
        Me.Label筋かい数２.Left = 10
        Me.Label筋かい数３.Left = 10
        Me.Label筋かい数４.Left = 10

        Me.Label筋かい数１.Width = 68
        Me.Label筋かい数２.Width = 68
        Me.Label筋かい数３.Width = 68
        Me.Label筋かい数４.Width = 68

        Me.Label筋かい数１.Visible = True
        Me.Label筋かい数２.Visible = True
        Me.Label筋かい数３.Visible = True
        Me.Label筋かい数４.Visible = True
        Me.BraceCountLabel.Visible = False

        GroupBox54.Visible = True

    End Sub

    ''' <summary>
    ''' Same reset as the other legends, but row two is split so a count can sit beside it.
    ''' BraceCountLabel takes Left 10 and row two moves to Left 45, both 33 wide.
    ''' </summary>
    Private Sub ShowBraceLegendB()
        '筋かい表示

        GroupBox54.Visible = False

        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Me.Label筋かい階１.Visible = False
        Me.Label筋かい階２.Visible = False
        Me.Label筋かい階３.Visible = False
        Me.Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.huv
        Me.Label筋かい数１.Text = Messages.isz
        Me.Label筋かい数２.Text = Messages.irz
        Me.Label筋かい数３.Text = Messages.isa
        Me.Label筋かい数４.Text = Messages.isb

        '色
        Me.Label筋かい数１.BackColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        Me.Label筋かい数２.BackColor = ColorTranslator.FromOle(RGB(0, 192, 0))
        ' The colour order differs from the first legend: the grey row is third and the red row
        ' fourth.
        Me.Label筋かい数３.BackColor = ColorTranslator.FromOle(RGB(208, 208, 208))
        Me.Label筋かい数４.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))

        Me.Label筋かい数１.Left = 10
        Me.Label筋かい数３.Left = 10
        Me.Label筋かい数４.Left = 10

        Me.Label筋かい数１.Width = 68
        Me.Label筋かい数３.Width = 68
        Me.Label筋かい数４.Width = 68

        ' Row two is left out of the shared Left/Width settings above and placed here instead. 45
        ' = 10 + 33 + 2, which leaves a 2-unit gap after BraceCountLabel.
        Me.Label筋かい数２.Left = 45
        Me.Label筋かい数２.Width = 33
        Me.BraceCountLabel.Left = 10
        Me.BraceCountLabel.Width = 33

        Me.Label筋かい数１.Visible = True
        Me.Label筋かい数２.Visible = True
        Me.Label筋かい数３.Visible = True
        Me.Label筋かい数４.Visible = True
        Me.BraceCountLabel.Visible = True

        GroupBox54.Visible = True
    End Sub
    ''' <summary>
    ''' Four full rows like the first legend. Rows two to four reuse the first three captions of
    ''' ShowBraceLegendB under a new first row.
    ''' </summary>
    Private Sub ShowBraceLegendC()

        '筋かい表示

        GroupBox54.Visible = False

        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Me.Label筋かい階１.Visible = False
        Me.Label筋かい階２.Visible = False
        Me.Label筋かい階３.Visible = False
        Me.Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.kqs
        Me.Label筋かい数１.Text = Messages.ojf
        Me.Label筋かい数２.Text = Messages.isz
        Me.Label筋かい数３.Text = Messages.irz
        Me.Label筋かい数４.Text = Messages.isa

        '色
        Me.Label筋かい数１.BackColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        Me.Label筋かい数２.BackColor = ColorTranslator.FromOle(RGB(0, 192, 0))
        Me.Label筋かい数３.BackColor = ColorTranslator.FromOle(RGB(208, 208, 208))
        Me.Label筋かい数４.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))

        Me.Label筋かい数１.Left = 10
        Me.Label筋かい数２.Left = 10
        Me.Label筋かい数３.Left = 10
        Me.Label筋かい数４.Left = 10

        Me.Label筋かい数１.Width = 68
        Me.Label筋かい数２.Width = 68
        Me.Label筋かい数３.Width = 68
        Me.Label筋かい数４.Width = 68

        Me.Label筋かい数１.Visible = True
        Me.Label筋かい数２.Visible = True
        Me.Label筋かい数３.Visible = True
        Me.Label筋かい数４.Visible = True
        Me.BraceCountLabel.Visible = False

        GroupBox54.Visible = True
    End Sub
    ''' <summary>
    ''' Four full rows with red first and cyan third, which swaps the first and third colours of the
    ''' first legend.
    ''' </summary>
    Private Sub ShowBraceLegendD()

        '筋かい表示

        GroupBox54.Visible = False
        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Me.Label筋かい階１.Visible = False
        Me.Label筋かい階２.Visible = False
        Me.Label筋かい階３.Visible = False
        Me.Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.oja
        Me.Label筋かい数１.Text = Messages.ojb
        Me.Label筋かい数２.Text = Messages.ojc
        Me.Label筋かい数３.Text = Messages.ojd
        Me.Label筋かい数４.Text = Messages.oje

        '色
        Me.Label筋かい数１.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))
        Me.Label筋かい数２.BackColor = ColorTranslator.FromOle(RGB(0, 192, 0))
        Me.Label筋かい数３.BackColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        Me.Label筋かい数４.BackColor = ColorTranslator.FromOle(RGB(208, 208, 208))

        Me.Label筋かい数１.Left = 10
        Me.Label筋かい数２.Left = 10
        Me.Label筋かい数３.Left = 10
        Me.Label筋かい数４.Left = 10

        Me.Label筋かい数１.Width = 68
        Me.Label筋かい数２.Width = 68
        Me.Label筋かい数３.Width = 68
        Me.Label筋かい数４.Width = 68

        Me.Label筋かい数１.Visible = True
        Me.Label筋かい数２.Visible = True
        Me.Label筋かい数３.Visible = True
        Me.Label筋かい数４.Visible = True
        Me.BraceCountLabel.Visible = False

        GroupBox54.Visible = True
    End Sub
    ''' <summary>
    ''' Three rows only. The fourth is emptied and hidden, and its BackColor keeps whatever an
    ''' earlier legend set. This is also the only legend that makes Panel筋かい表 visible.
    ''' </summary>
    Private Sub ShowBraceLegendE()

        '筋かい表示

        GroupBox54.Visible = False
        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Me.Label筋かい階１.Visible = False
        Me.Label筋かい階２.Visible = False
        Me.Label筋かい階３.Visible = False
        Me.Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.kqp
        Me.Label筋かい数１.Text = Messages.iqy
        Me.Label筋かい数２.Text = Messages.iqz
        Me.Label筋かい数３.Text = Messages.ira
        Me.Label筋かい数４.Text = ""

        '色
        Me.Label筋かい数１.BackColor = ColorTranslator.FromOle(RGB(128, 255, 255))
        ' Row two is orange (255,180,0), a colour no other legend here uses.
        Me.Label筋かい数２.BackColor = ColorTranslator.FromOle(RGB(255, 180, 0))
        Me.Label筋かい数３.BackColor = ColorTranslator.FromOle(RGB(255, 0, 0))

        Me.Label筋かい数１.Left = 10
        Me.Label筋かい数２.Left = 10
        Me.Label筋かい数３.Left = 10
        Me.Label筋かい数４.Left = 10

        Me.Label筋かい数１.Width = 68
        Me.Label筋かい数２.Width = 68
        Me.Label筋かい数３.Width = 68
        Me.Label筋かい数４.Width = 68

        Me.Label筋かい数１.Visible = True
        Me.Label筋かい数２.Visible = True
        Me.Label筋かい数３.Visible = True
        Me.Label筋かい数４.Visible = False
        Me.BraceCountLabel.Visible = False

        GroupBox54.Visible = True
        Panel筋かい表.Visible = True
    End Sub
#End Region

End Class
End Namespace
