' Draws joint labels and hit-tests axis labels on the drawing board, and can lock the form's
' controls. MarkIntersections sets column 19 in the KenkokuSetugo1/KenkokuSetugo2 tables for
' joints lying on a type-8 CAD line. DrawKenkokuLabels reads that column to decide which copies of
' each red joint label to draw, so the marking pass has to run first for the flag to take effect.
' ToggleClickedAxisLabel recomputes each SinData axis label's text and box from the current scale
' and origin, then flips that label's state when the click point falls inside the box. All three
' read and change SharedState in place.
Imports System.Math
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Turns off every menu, both group boxes, the tool strip and the board, then shows the
    ''' Messages.ojm() text in the status bar; nothing in this file turns them back on.
    ''' </summary>
    Private Sub DisableControls()
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False
        ToolStripStatusLabel1.Text = Messages.ojm()
    End Sub

    ''' <summary>
    ''' For each joint entry n, sets column 19 to 1 in either table when its columns 1 and 16 both
    ''' lie within ±SakuzuGosa of a type-8 CAD line, with both bounds included. Example: with
    ''' SakuzuGosa 5 and a line at (1000, 2000), an entry at (1003, 1998) is flagged but one at
    ''' (1006, 1998) is not. Flags are only ever set here, never cleared.
    ''' </summary>
    Private Sub MarkIntersections()
        Dim i As Integer
        Dim n As Integer
        For n = 1 To SharedState.KenkokuSetugoCount
            For i = 1 To SharedState.LineCount
                ' Only CAD rows whose column 0 is 8 take part, and every joint is checked against
                ' every such row.
                If SharedState.CadData(i, 0) = 8 Then
                    ' Modes 1 and 3 match joint column 1 with CadData column 1 and joint column 16
                    ' with CadData column 2; an AxisDisplay value other than 1, 2 or 3 flags
                    ' nothing.
                    If SharedState.AxisDisplay = 1 Then
                        ' VB's And does not short-circuit, so all four bounds are evaluated even
                        ' after one fails.
                        If SharedState.KenkokuSetugo1(n, 1) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 1) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo1(n, 19) = 1
                        End If
                        If SharedState.KenkokuSetugo2(n, 1) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 1) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo2(n, 19) = 1
                        End If
                    ElseIf SharedState.AxisDisplay = 2 Then
                        ' Mode 2 swaps the pairing: joint column 1 is matched against CadData
                        ' column 2, and joint column 16 against CadData column 1.
                        If SharedState.KenkokuSetugo1(n, 1) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 1) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo1(n, 19) = 1
                        End If
                        If SharedState.KenkokuSetugo2(n, 1) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 1) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo2(n, 19) = 1
                        End If
                    ElseIf SharedState.AxisDisplay = 3 Then
                        If SharedState.KenkokuSetugo1(n, 1) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 1) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo1(n, 16) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo1(n, 19) = 1
                        End If
                        If SharedState.KenkokuSetugo2(n, 1) >= (SharedState.CadData(i, 1) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 1) <= (SharedState.CadData(i, 1) + SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) >= (SharedState.CadData(i, 2) - SharedState.SakuzuGosa) And SharedState.KenkokuSetugo2(n, 16) <= (SharedState.CadData(i, 2) + SharedState.SakuzuGosa) Then
                            SharedState.KenkokuSetugo2(n, 19) = 1
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes each joint's column 13 text in red. Set 1 is always drawn on the -550 row, and again
    ''' at -2950 only while column 19 is 0. When Kaidate is 1, set 2 is always drawn at -5950, and
    ''' on the -3350 row only while its column 19 is 0. So a joint flagged by MarkIntersections
    ''' loses one copy.
    ''' </summary>
    Private Sub DrawKenkokuLabels()
        Dim n As Integer
        Dim t70 As Font
        Dim strS_Left As Single, strT_Top As Single
        Dim strFormat As StringFormat
        Dim str接合芯数a As String = ""
        Dim str接合芯数b As String = ""
        Dim str芯数 As String = ""
        Dim intFontSize As Integer
        Dim sizmoji As SizeF
        intFontSize = 200
        ' The font shrinks in proportion once scaleFactor passes 0.04: at 0.08 the size is
        ' Fix(200×0.04/0.08) = 100, and at 0.04 or below it stays 200.
        If SharedState.scaleFactor > 0.04 Then
            intFontSize = Fix(intFontSize * 0.04 / SharedState.scaleFactor)
        End If
        t70 = New Font(Messages.hqg(), intFontSize, FontStyle.Regular)
        strFormat = New StringFormat
        For n = 1 To SharedState.KenkokuSetugoCount
            str接合芯数a = ""
            ' Val returns 0 for text that does not begin with a number and for zero itself, so
            ' only such values become a label; a nonzero numeric value leaves the string empty and
            ' the entry is skipped.
            If Val(SharedState.KenkokuSetugo1(n, 13)) = 0 Then
                str接合芯数a = SharedState.KenkokuSetugo1(n, 13)
            End If
            If str接合芯数a <> "" Then
                ' A value equal to Messages.П() draws nothing.
                If str接合芯数a = Messages.П() Then
                Else
                    ' With Check接合 ticked, only entries holding 1 in column 28 or 29 are labelled;
                    ' when it is unticked, every remaining entry is.
                    If Check接合.Checked = False Or (Check接合.Checked = True And (SharedState.KenkokuSetugo1(n, 28) = 1 Or SharedState.KenkokuSetugo1(n, 29) = 1)) Then
                        str芯数 = SharedState.KenkokuSetugo1(n, 13)
                        ' The Messages.isd() text is shown as Messages.hwy() instead.
                        If str芯数 = Messages.isd() Then
                            str芯数 = Messages.hwy()
                        End If
                        ' Scaling by (1, -1) flips the y axis, which is why the tops below are
                        ' negative. The matching call at the end of this branch cancels the flip,
                        ' so the two calls must stay paired inside the branch.
                        _drawGraphics.ScaleTransform(1, -1)
                        sizmoji = _drawGraphics.MeasureString(str芯数, t70, 5000, strFormat)
                        ' Subtracting the measured height puts the text's bottom edge on the -550
                        ' row.
                        strT_Top = -550 - Round(sizmoji.Height, 0)
                        ' Column 18 picks the x source: 0 uses column 1, anything else uses column
                        ' 16. The text ends 50 units left of that x; for example, x 12000 and
                        ' width 300 give a left of 11650.
                        If SharedState.KenkokuSetugo1(n, 18) = 0 Then
                            strS_Left = Round(Val(SharedState.KenkokuSetugo1(n, 1)) - sizmoji.Width - 50, 0)
                        Else
                            strS_Left = Round(Val(SharedState.KenkokuSetugo1(n, 16)) - sizmoji.Width - 50, 0)
                        End If
                        _drawGraphics.DrawString(str芯数, t70, Brushes.Red, strS_Left, strT_Top)

                        ' The second copy of set 1 is drawn only for joints that MarkIntersections
                        ' did not flag.
                        If SharedState.KenkokuSetugo1(n, 19) = 0 Then
                            strT_Top = -2950
                            If SharedState.KenkokuSetugo1(n, 18) = 0 Then
                                strS_Left = Round(Val(SharedState.KenkokuSetugo1(n, 1)) - sizmoji.Width - 50, 0)
                            Else
                                strS_Left = Round(Val(SharedState.KenkokuSetugo1(n, 16)) - sizmoji.Width - 50, 0)
                            End If
                            _drawGraphics.DrawString(str芯数, t70, Brushes.Red, strS_Left, strT_Top)
                        End If
                        _drawGraphics.ScaleTransform(1, -1)
                    End If
                End If
            End If
            ' The second table is drawn only when Kaidate is 1, and its rows sit lower, at -3350
            ' and -5950.
            If SharedState.Kaidate = 1 Then
                str接合芯数b = ""
                If Val(SharedState.KenkokuSetugo2(n, 13)) = 0 Then
                    str接合芯数b = SharedState.KenkokuSetugo2(n, 13)
                End If
                If str接合芯数b <> "" Then
                    If str接合芯数b = Messages.П() Then
                    Else
                        If Check接合.Checked = False Or (Check接合.Checked = True And (SharedState.KenkokuSetugo2(n, 28) = 1 Or SharedState.KenkokuSetugo2(n, 29) = 1)) Then
                            str芯数 = SharedState.KenkokuSetugo2(n, 13)
                            If str芯数 = Messages.isd() Then
                                str芯数 = Messages.hwy()
                            End If

                            _drawGraphics.ScaleTransform(1, -1)
                            sizmoji = _drawGraphics.MeasureString(str芯数, t70, 5000, strFormat)
                            strT_Top = -3350 - Round(sizmoji.Height, 0)

                            ' Unlike set 1, the conditional copy here is the upper one.
                            If SharedState.KenkokuSetugo2(n, 19) = 0 Then
                                If SharedState.KenkokuSetugo2(n, 18) = 0 Then
                                    strS_Left = Round(Val(SharedState.KenkokuSetugo2(n, 1)) - sizmoji.Width - 50, 0)
                                Else
                                    strS_Left = Round(Val(SharedState.KenkokuSetugo2(n, 16)) - sizmoji.Width - 50, 0)
                                End If
                                _drawGraphics.DrawString(str芯数, t70, Brushes.Red, strS_Left, strT_Top)
                            End If
                            strT_Top = -5950
                            If SharedState.KenkokuSetugo2(n, 18) = 0 Then
                                strS_Left = Round(Val(SharedState.KenkokuSetugo2(n, 1)) - sizmoji.Width - 50, 0)
                            Else
                                strS_Left = Round(Val(SharedState.KenkokuSetugo2(n, 16)) - sizmoji.Width - 50, 0)
                            End If
                            _drawGraphics.DrawString(str芯数, t70, Brushes.Red, strS_Left, strT_Top)
                            _drawGraphics.ScaleTransform(1, -1)
                        End If
                    End If
                End If
            End If
        Next
        ' The font and format are created once per call and released after the loop.
        strFormat.Dispose()
        t70.Dispose()
    End Sub

    ''' <summary>
    ''' For every SinData axis, rebuilds its label text and box, and if the point (ClickX,
    ''' BaseOffset) lies inside, toggles column 7 between 2 and 9 and sets HozonCHK. Every axis
    ''' whose box contains the point is toggled, not just the first.
    ''' </summary>
    Private Sub ToggleClickedAxisLabel()
        Dim juten(4) As Integer
        Dim maxX As Integer
        Dim minY As Integer
        Dim maxY1 As Integer
        Dim i As Integer
        Dim intFontSize As Integer
        intFontSize = 300
        ' Same proportional shrink as the joint labels: at scaleFactor 0.06 the size is
        ' Fix(300×0.04/0.06) = 200.
        If SharedState.scaleFactor > 0.04 Then
            intFontSize = Fix(intFontSize * 0.04 / SharedState.scaleFactor)
        End If
        Dim Font1 As New Font(Messages.hqg(), intFontSize, FontStyle.Bold)
        Dim str軸名タイトル As String
        Dim sizmoji As SizeF
        Dim sx1, sy1 As Single
        Dim strFormat As StringFormat = New StringFormat()
        Dim minY1 As Integer
        If SharedState.SinCount <> 0 Then
            For i = 1 To SharedState.SinCount
                ' str軸名タイトル briefly holds the board width in drawing units (pixels divided by
                ' scaleFactor), and is converted back to a number in the lines below before the
                ' label text overwrites it.
                str軸名タイトル = Int(main_bord.Width / SharedState.scaleFactor)
                _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
                ' minY1 is the visible left edge and minY the bottom edge, each offset by the
                ' origin fraction GentenX or GentenY. For example, a width of 20000 with GentenX 0
                ' gives minY1 = -10000.
                minY1 = Int(-str軸名タイトル / 2 - str軸名タイトル * SharedState.GentenX)
                maxX = Int(str軸名タイトル / 2 - str軸名タイトル * SharedState.GentenX)
                maxY1 = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)
                minY = Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY)

                ' When scaleFactor is at or below the threshold for the current ScaleHyoji (0.04
                ' for 0, rising to 0.06 for 4), or ScaleHyoji is outside 0–4, the left and bottom
                ' edges move inward by 45/scaleFactor units; at scale 0.03 that is 1500.
                If SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04 Then
                ElseIf SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045 Then
                ElseIf SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05 Then
                ElseIf SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055 Then
                ElseIf SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06 Then
                Else
                    minY1 = Int(minY1 + 45 / SharedState.scaleFactor)
                    minY = Int(minY + 45 / SharedState.scaleFactor)
                End If
                ' A type-1 axis gets a label centred on its x in column 1, 200 units above the
                ' bottom edge; a type-2 axis gets one at the left edge, centred on its y in column
                ' 2.
                If SharedState.SinData(i, 0) = 1 Then
                    ' Text choice: the free-name menu uses column 18 (empty if it equals
                    ' Messages.П()), and the default menu uses Messages.ist() plus column 9.
                    ' Otherwise XAxisLabel 0 adds the prefix, 3 uses column 9 bare, and any other
                    ' value goes through JikumeiHenko.
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.SinData(i, 18) = Messages.П() Then
                            str軸名タイトル = ""
                        Else
                            str軸名タイトル = SharedState.SinData(i, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        str軸名タイトル = Messages.ist() & SharedState.SinData(i, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            str軸名タイトル = Messages.ist() & SharedState.SinData(i, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            str軸名タイトル = SharedState.SinData(i, 9)
                        Else
                            ' JikumeiHenko reads AxisDirection and AxisNameNumber and leaves its
                            ' result in JikuNameHen, so both assignments must come before the
                            ' call.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko()
                            str軸名タイトル = SharedState.JikuNameHen
                        End If
                    End If
                    ' The text is measured in the same flipped frame it is drawn in, and the flip
                    ' is undone straight away.
                    Canvas.ScaleTransform(1, -1)
                    sizmoji = Canvas.MeasureString(str軸名タイトル, Font1, 4000, strFormat)
                    ' Example: column 1 at 6000 and a width of 400 give sx1 = 5800, so a hit needs
                    ' ClickX between 5800 and 6200.
                    sx1 = Int(Val(SharedState.SinData(i, 1))) - Round(sizmoji.Width / 2, 0)
                    sy1 = -minY - Round(sizmoji.Height, 0) - 200
                    Canvas.ScaleTransform(1, -1)
                    ' The vertical range runs from -sy1 minus the height up to -sy1, turning the
                    ' flipped top back into the unflipped frame that BaseOffset is compared in.
                    If BaseOffset >= -sy1 - Round(sizmoji.Height, 0) And BaseOffset <= -sy1 And ClickX >= sx1 And ClickX <= sx1 + Round(sizmoji.Width, 0) Then
                        ' Any value other than 2 becomes 2, so a state outside the 2/9 pair resets
                        ' to 2 on its first hit.
                        If SharedState.SinData(i, 7) = 2 Then
                            SharedState.SinData(i, 7) = 9
                        Else
                            SharedState.SinData(i, 7) = 2
                        End If
                        SharedState.HozonCHK = True
                    End If
                ElseIf SharedState.SinData(i, 0) = 2 Then
                    If 任意軸名ToolStripMenuItem.Checked = True Then
                        If SharedState.SinData(i, 18) = Messages.П() Then
                            str軸名タイトル = ""
                        Else
                            str軸名タイトル = SharedState.SinData(i, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked = True Then
                        ' Y-direction labels mirror the X branch but use the Messages.isu()
                        ' prefix, YAxisLabel, and AxisDirection 2.
                        str軸名タイトル = Messages.isu() & SharedState.SinData(i, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            str軸名タイトル = Messages.isu() & SharedState.SinData(i, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            str軸名タイトル = SharedState.SinData(i, 9)
                        Else
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(i, 9)
                            SharedState.JikumeiHenko()
                            str軸名タイトル = SharedState.JikuNameHen
                        End If
                    End If
                    Canvas.ScaleTransform(1, -1)
                    sizmoji = Canvas.MeasureString(str軸名タイトル, Font1, 4000, strFormat)
                    ' The label's left edge sits 100 units right of the left edge, after any
                    ' inward shift.
                    sx1 = minY1 + 100
                    sy1 = -Int(Val(SharedState.SinData(i, 2))) - Round(sizmoji.Height / 2, 0)
                    Canvas.ScaleTransform(1, -1)
                    If BaseOffset >= -sy1 - Round(sizmoji.Height, 0) And BaseOffset <= -sy1 And ClickX >= sx1 And ClickX <= sx1 + Round(sizmoji.Width, 0) Then
                        If SharedState.SinData(i, 7) = 2 Then
                            SharedState.SinData(i, 7) = 9
                        Else
                            SharedState.SinData(i, 7) = 2
                        End If
                        SharedState.HozonCHK = True
                    End If
                End If
            Next
        End If
        ' Released after all axes are tested, including when SinCount is 0 and no test runs.
        strFormat.Dispose()
        Font1.Dispose()
    End Sub

End Class
End Namespace
