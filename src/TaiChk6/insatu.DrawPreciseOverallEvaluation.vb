Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the precision-diagnosis result page: the header, an overall score box, a per-floor
    ''' score table, a legend table, and the six-part findings table. Positions are offsets from
    ''' SharedState.PLeft and PTop, and the tables are 180 units wide. _currentY is the running
    ''' vertical cursor. Any runtime error jumps to L1 and prints a watermark.
    ''' </summary>
    Private Sub DrawPreciseOverallEvaluation(ByVal g As Graphics)
        ' This single pen draws every rule on the page. Its Width is set again before each group
        ' of lines, so a line takes whatever width was assigned last above it. It is disposed once
        ' before Exit Sub and once at L1, so both ways out release it.
        Dim ボールペン0 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' The brush starts black, but text is drawn with Brushes.Black. This brush is used only
        ' for the grey band in the full header, after its colour is changed at 543.
        Dim ブラシ0 As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' 文字サイズ holds the point size for the next font built. Assigning it alone changes nothing
        ' until a new Font is created from it.
        Dim 文字サイズ As Single = 9
        ' 表題 is rebuilt at each size change, and the old font is disposed first, so only one font
        ' object is live at a time. The L1 handler and the normal exit each dispose whichever font
        ' is current.
        Dim 表題 As New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)

        ' 文字サイズS keeps only the latest measurement. Each centred or right-aligned draw below
        ' measures its own text just before it, because the offsets are worked out from that
        ' string's width and height.
        Dim 文字サイズS As SizeF
        Dim 文字位置X, 文字位置Y As Single

        ' This default StringFormat is passed to every MeasureString call together with the width
        ' limit of 5000, which is far wider than any table here.
        Dim Ａ_Ｂ以下区画 As New StringFormat

        ' Elements 1 to 4 carry x, y, width and height for the grey header fill, in the order
        ' FillRectangle takes them.
        Dim dimZ(4) As Single
        Dim dimT(1) As Object
        ' 行番号 counts findings lines from 1. The buffer itself is read from index 0.
        Dim 行番号 As Integer

        ' The three branches below cover every combination of the two checkboxes, so this starting
        ' 0 is always replaced before the score is printed.
        Dim 精密点 As Single = 0#
        '枠作成
        On Error GoTo L1
        ' HokokusyoBango 2 draws a compact header: the title at the left, then two caption and
        ' value pairs in cells divided at PLeft+110, 123, 145, 158 and 180.
        If SharedState.HokokusyoBango = 2 Then
            ボールペン0.Width = 0.3!
            ' _startY keeps the top of the current box. Its vertical borders can only be drawn
            ' after the bottom is known, so they are drawn once the box is finished.
            _currentY = SharedState.PTop
            _startY = _currentY
            ' This is the top rule of a header band 10 tall. It uses the 0.3 pen, and the cell
            ' dividers drawn later use 0.1.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            文字サイズ = 12
            表題.Dispose()
            表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
            ' The 12-point title is left-aligned at PLeft+5 and centred vertically on _currentY+5,
            ' the middle of the 10-tall band.
            _currentText = Messages.ReportTitleCompact
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = (SharedState.PLeft + 5) * 1.0#
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            文字サイズ = 9
            表題.Dispose()
            表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
            ' The caption is centred on 116.5, the midpoint of the cell between the dividers at
            ' 110 and 123.
            _currentText = Messages.HeaderCaption1
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 116.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' This value is left-aligned at PLeft+125, 2 units inside the cell that runs from 123
            ' to 145.
            _currentText = SharedState.EhimeSyosiki(454)
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = (SharedState.PLeft + 125) * 1.0#
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' The second caption is centred on 151.5, the midpoint of the cell from 145 to 158.
            _currentText = Messages.HeaderCaption2
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 151.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' This value starts at PLeft+160, 2 units inside the last cell from 158 to 180.
            _currentText = SharedState.EhimeSyosiki(455)
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = (SharedState.PLeft + 160) * 1.0#
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' The cursor moves to the band's bottom edge. The dividers below reach back up with
            ' _currentY - 10, so they depend on this advance coming first.
            _currentY = _currentY + 10
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ボールペン0.Width = 0.1!
            ' Each divider runs the full 10-unit height of the band, from its top rule to its
            ' bottom rule.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 110) * 1.0#, _currentY - 10, (SharedState.PLeft + 110) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 123) * 1.0#, _currentY - 10, (SharedState.PLeft + 123) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 145) * 1.0#, _currentY - 10, (SharedState.PLeft + 145) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 158) * 1.0#, _currentY - 10, (SharedState.PLeft + 158) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 180) * 1.0#, _currentY - 10, (SharedState.PLeft + 180) * 1.0#, _currentY)

        Else

            ボールペン0.Width = 0.3!
            ' The full header is a grey-filled band 10 tall, the same height as the compact one.
            ' It has a centred 16-point title and a complete frame.
            _currentY = SharedState.PTop
            _startY = _currentY

            ブラシ0.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' The fill is painted before any rule or text. Painting it afterwards would cover the
            ' title and the top rule.
            dimZ(1) = SharedState.PLeft * 1.0#
            dimZ(2) = _currentY
            dimZ(3) = 180
            dimZ(4) = 10
            ' The fill is 180 wide and 10 tall from PLeft and _currentY, so it covers the band
            ' exactly between the rules.
            g.FillRectangle(ブラシ0, dimZ(1), dimZ(2), dimZ(3), dimZ(4))

            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            文字サイズ = 16
            表題.Dispose()
            表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
            ' The title is centred across the 180 width. For example, a title 60 wide starts at
            ' PLeft+60.
            _currentText = Messages.ReportTitle
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + ((180 - 文字サイズS.Width) / 2)
            文字位置Y = _currentY + 5 - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' Here the cursor reaches the band's bottom, so the side borders below can run from
            ' _startY to it.
            _currentY = _currentY + 10
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ' Unlike the compact header, this band is closed on the left and right at PLeft and
            ' PLeft+180.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
            g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

        End If

        ' The overall score box is 8 units tall: 4 above and 4 below the text centre line.
        _currentY = _currentY + 5
        ' From here _startY marks the top of the score box. The side and centre lines at 669–671
        ' start from it.
        _startY = _currentY

        ボールペン0.Width = 0.5!
        ' The score box is ruled with the heavier 0.5 pen. The line width is not set again until
        ' the per-floor table.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        ' The cursor moves to the box's text centre line. Both the score and the rating are drawn
        ' centred on it.
        _currentY = _currentY + 4

        ' The overall score is the lowest of the per-floor X and Y scores read back from the
        ' maincad labels. With Check非木造割増1 unchecked, Kaidate 0 takes only the first-floor pair, 1
        ' adds the second floor, and any other value adds the third as well. For example, X1 1.20,
        ' Y1 0.95, X2 1.10 and Y2 0.80 with Kaidate 1 give 0.80.
        If maincad.Check非木造割増1.Checked = False Then
            精密点 = Val(maincad.Label精評1階X点.Text)
            ' Val reads only the leading number in the label text. A label with no leading number
            ' reads as 0, and 0 then becomes the minimum.
            If 精密点 > Val(maincad.Label精評1階Y点.Text) Then
                精密点 = Val(maincad.Label精評1階Y点.Text)
            End If
            If SharedState.Kaidate <> 0 Then
                If 精密点 > Val(maincad.Label精評2階X点.Text) Then
                    精密点 = Val(maincad.Label精評2階X点.Text)
                End If
                If 精密点 > Val(maincad.Label精評2階Y点.Text) Then
                    精密点 = Val(maincad.Label精評2階Y点.Text)
                End If
                If SharedState.Kaidate <> 1 Then
                    ' The third-floor pair is reached only when Kaidate is neither 0 nor 1.
                    If 精密点 > Val(maincad.Label精評3階X点.Text) Then
                        精密点 = Val(maincad.Label精評3階X点.Text)
                    End If
                    If 精密点 > Val(maincad.Label精評3階Y点.Text) Then
                        精密点 = Val(maincad.Label精評3階Y点.Text)
                    End If
                End If
            End If
        ElseIf maincad.Check非木造割増2.Checked = False Then
            精密点 = Val(maincad.Label精評2階X点.Text)
            ' With only Check非木造割増1 checked, the first floor is left out and the minimum starts from
            ' the second-floor X score.
            If 精密点 > Val(maincad.Label精評2階Y点.Text) Then
                精密点 = Val(maincad.Label精評2階Y点.Text)
            End If
            ' Kaidate 1 stops at the second floor here; every other value, 0 included, also takes
            ' the third-floor pair.
            If SharedState.Kaidate <> 1 Then
                ' In this branch the third floor is read for Kaidate 0 as well as 2 and above.
                If 精密点 > Val(maincad.Label精評3階X点.Text) Then
                    精密点 = Val(maincad.Label精評3階X点.Text)
                End If
                If 精密点 > Val(maincad.Label精評3階Y点.Text) Then
                    精密点 = Val(maincad.Label精評3階Y点.Text)
                End If
            End If
        ElseIf maincad.Check非木造割増2.Checked = True Then
            精密点 = Val(maincad.Label精評3階X点.Text)
            ' With both checkboxes checked, only the third-floor pair counts. For example, X3 0.90
            ' and Y3 1.10 give 0.90.
            If 精密点 > Val(maincad.Label精評3階Y点.Text) Then
                精密点 = Val(maincad.Label精評3階Y点.Text)
            End If
        End If

        表題.Dispose()
        表題 = New Font(Messages.BoldFontName, 14, FontStyle.Bold)
        ' Only the overall score goes through Messages.ScoreFormat. The per-floor scores below are
        ' printed as the label text stands.
        _currentText = Format(精密点, Messages.ScoreFormat)
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        ' The overall score is centred on PLeft+30, the middle of the left cell that the divider
        ' at 60 closes off.
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

        ' HokokusyoBango 3 uses three judgement bands split at 1.0 and 0.7. Any other value uses
        ' four rank bands, with a further split at 1.5. Lower bounds are inclusive, so exactly 1.0
        ' gets the 1.0 text and 0.69 falls to the bottom band. The same bands are printed again in
        ' the legend tables below, so a threshold change here has to be matched there.
        If SharedState.HokokusyoBango = 3 Then
            ' With HokokusyoBango 3, an overall score of 0.85 fails the first test and passes the
            ' 0.7 test, giving JudgeAtLeast07.
            If 精密点 >= 1 Then
                _currentText = Messages.JudgeAtLeast10
            ElseIf 精密点 >= 0.7F Then
                _currentText = Messages.JudgeAtLeast07
            Else
                _currentText = Messages.JudgeBelow07
            End If
        Else
            ' In the rank layout, 1.20 fails the 1.5 test and passes the 1.0 test, giving
            ' RankAtLeast10. Exactly 1.5 gets RankAtLeast15.
            If 精密点 >= 1.5 Then
                _currentText = Messages.RankAtLeast15
            ElseIf 精密点 >= 1 Then
                _currentText = Messages.RankAtLeast10
            ElseIf 精密点 >= 0.7F Then
                _currentText = Messages.RankAtLeast07
            Else
                _currentText = Messages.RankBelow07
            End If

        End If
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        ' The rating is still drawn in the 14-point bold font. It is centred on 120, the middle of
        ' the cell from 60 to 180.
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)


        ' This closes the 8-tall box with the 0.5 pen still in effect.
        _currentY = _currentY + 4
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

        ' These three verticals, at 0, 60 and 180, frame the box and split the score from the
        ' rating. They can only be drawn once the bottom is known.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
        g.DrawLine(ボールペン0, (SharedState.PLeft + 60) * 1.0#, _startY, (SharedState.PLeft + 60) * 1.0#, _currentY)
        g.DrawLine(ボールペン0, (SharedState.PLeft + 180) * 1.0#, _startY, (SharedState.PLeft + 180) * 1.0#, _currentY)

        ' A 5-unit gap separates the score box from the results heading.
        _currentY = _currentY + 5
        文字サイズ = 10.5
        表題.Dispose()
        表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
        ' The 10.5-point heading is left-aligned at PLeft+5 and centred vertically on the cursor.
        ' No rule is drawn around it.
        _currentText = Messages.ResultHeading
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 5
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

        ' Only exactly 1.5 and 1.25 choose a note. Any other value above 1 leaves _currentText
        ' holding the heading just drawn, and that text is then printed again at the right edge.
        If SharedState.Kouzoutai > 1 Then
            ' These are exact equality tests on the stored factor, so a value such as 1.5000001
            ' matches neither note.
            If SharedState.Kouzoutai = 1.5 Then
                _currentText = Messages.FactorNote150
            End If
            If SharedState.Kouzoutai = 1.25 Then
                _currentText = Messages.FactorNote125
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + 180 - 文字サイズS.Width
            文字位置Y = _currentY - 文字サイズS.Height / 2
            ' The note is right-aligned so that its end sits on PLeft+180, level with the heading
            ' on the left.
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If
        '1段目
        文字サイズ = 9
        表題.Dispose()
        表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)

        ボールペン0.Width = 0.3!
        ' The per-floor table starts here. Text is drawn at _currentY minus half its height, so
        ' _currentY is the text centre line. Each row is a rule, 3 down to the centre, and 3 more
        ' to the next rule, which makes it 6 units tall.
        _currentY = _currentY + 3
        ' This _startY is the top of the per-floor table. The outer borders and the column
        ' dividers read it once every floor row is drawn.
        _startY = _currentY
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 3

        ' The header texts are centred on 15, 45, 80 and 140. These are the midpoints of the
        ' columns split at 30, 60 and 100 and ending at 180.
        _currentText = Messages.FloorColumn
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        _currentText = Messages.DirectionColumn
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        _currentText = Messages.ScoreColumn
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

        ' In the HokokusyoBango 3 layout, each floor judgement is worked out here from the score
        ' text. In the other layout, the judgement is copied from the maincad 判定 labels.
        If SharedState.HokokusyoBango = 3 Then
            ' The column header is centred on 140, the middle of 100–180. The judgement texts
            ' below are left-aligned at PLeft+110 instead.
            _currentText = Messages.JudgeColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 140) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            ' The rule under the header row uses the 0.1 pen set just above. The table's bottom
            ' edge returns to 0.3.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            ' Kaidate 0 prints only the first floor, 1 adds the second floor, and any other value
            ' also adds the third. Floors are listed from the top storey down.
            If SharedState.Kaidate = 0 Then
            Else
                If SharedState.Kaidate = 1 Then
                Else
                    _currentY = _currentY + 3
                    ' The floor caption is centred on _currentY+3, which is the rule between the X
                    ' and Y rows. With the X centre at y and the Y centre at y+6, the caption sits
                    ' at y+3 across both rows.
                    _currentText = Messages.Floor3Caption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    _currentText = Messages.XDirectionCaption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    ' The score is printed exactly as the maincad label shows it, with no
                    ' reformatting. This differs from the overall score, which goes through
                    ' ScoreFormat.
                    _currentText = maincad.Label精評3階X点.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    ' Val reads the score text drawn just above, so this test must run before
                    ' _currentText is overwritten with the judgement text.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.JudgeAtLeast10
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.JudgeAtLeast07
                    Else
                        _currentText = Messages.JudgeBelow07
                    End If

                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = SharedState.PLeft + 110
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    ' Judgements start 10 units inside the divider at 100, so texts of different
                    ' lengths share a left edge.
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ボールペン0.Width = 0.1!
                    ' The rule at the end of the X row keeps the 0.1 width and starts at 30.
                    _currentY = _currentY + 3
                    ' This rule starts at PLeft+30 so the floor cell stays open across its X and Y
                    ' rows.
                    g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
                    _currentY = _currentY + 3
                    _currentText = Messages.YDirectionCaption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    ' The Y row repeats the X row's steps: score text, then a judgement derived
                    ' from that same text.
                    _currentText = maincad.Label精評3階Y点.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.JudgeAtLeast10
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.JudgeAtLeast07
                    Else
                        _currentText = Messages.JudgeBelow07
                    End If
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = SharedState.PLeft + 110
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ボールペン0.Width = 0.1!
                    ' After this full-width rule the cursor sits on the top edge of the
                    ' second-floor block, which starts from it directly.
                    _currentY = _currentY + 3
                    ' A full-width rule closes the floor block.
                    g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

                End If

                ' The second-floor block is drawn for any Kaidate other than 0. When the third
                ' floor was drawn, it follows straight after it.
                _currentY = _currentY + 3
                _currentText = Messages.Floor2Caption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                _currentText = Messages.XDirectionCaption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)


                ' With Check非木造割増2 checked, the second floor prints NonWoodScore and NonWoodJudge
                ' in place of its scores, and no threshold test is made for it.
                If maincad.Check非木造割増2.Checked = False Then
                    ' The checkbox is tested twice, once to choose the score text and once to
                    ' choose the judgement. The score must be drawn before _currentText is
                    ' replaced by the judgement.
                    _currentText = maincad.Label精評2階X点.Text
                Else
                    _currentText = Messages.NonWoodScore
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                If maincad.Check非木造割増2.Checked = False Then
                    ' For example, a score text of 0.85 gives Val 0.85, which fails the 1.0 test
                    ' and passes 0.7, so JudgeAtLeast07 is printed.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.JudgeAtLeast10
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.JudgeAtLeast07
                    Else
                        _currentText = Messages.JudgeBelow07
                    End If
                Else
                    _currentText = Messages.NonWoodJudge
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 110
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                ボールペン0.Width = 0.1!
                _currentY = _currentY + 3
                g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
                _currentY = _currentY + 3
                _currentText = Messages.YDirectionCaption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                If maincad.Check非木造割増2.Checked = False Then
                    ' The Y row follows the X row's pattern, under the same Check非木造割増2 condition.
                    _currentText = maincad.Label精評2階Y点.Text
                Else
                    _currentText = Messages.NonWoodScore
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                If maincad.Check非木造割増2.Checked = False Then
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.JudgeAtLeast10
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.JudgeAtLeast07
                    Else
                        _currentText = Messages.JudgeBelow07
                    End If
                Else
                    _currentText = Messages.NonWoodJudge
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 110
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                ボールペン0.Width = 0.1!
                _currentY = _currentY + 3
                ' This full-width rule closes the second-floor block and becomes the top of the
                ' first-floor block.
                g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            End If

            ' The first-floor block is drawn for every Kaidate value, so even a single-floor table
            ' has one floor block under its header.
            _currentY = _currentY + 3
            _currentText = Messages.Floor1Caption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.XDirectionCaption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' With Check非木造割増1 checked, the first floor likewise prints NonWoodScore and
            ' NonWoodJudge. This matches the overall score, which skips the first floor in that
            ' case.
            If maincad.Check非木造割増1.Checked = False Then
                ' The first floor uses the Check非木造割増1 box, where the second floor used
                ' Check非木造割増2.
                _currentText = maincad.Label精評1階X点.Text
            Else
                _currentText = Messages.NonWoodScore
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            If maincad.Check非木造割増1.Checked = False Then
                If Val(_currentText) >= 1 Then
                    _currentText = Messages.JudgeAtLeast10
                ElseIf Val(_currentText) >= 0.7 Then
                    _currentText = Messages.JudgeAtLeast07
                Else
                    _currentText = Messages.JudgeBelow07
                End If
            Else
                _currentText = Messages.NonWoodJudge
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + 110
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            ' This is the 0.1 partial rule between the first floor's X and Y rows. It starts at 30
            ' so the floor caption cell stays undivided.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            _currentText = Messages.YDirectionCaption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            If maincad.Check非木造割増1.Checked = False Then
                ' The Y score follows the same Check非木造割増1 substitution as the X score above it.
                _currentText = maincad.Label精評1階Y点.Text
            Else
                _currentText = Messages.NonWoodScore
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            If maincad.Check非木造割増1.Checked = False Then
                If Val(_currentText) >= 1 Then
                    _currentText = Messages.JudgeAtLeast10
                ElseIf Val(_currentText) >= 0.7 Then
                    _currentText = Messages.JudgeAtLeast07
                Else
                    _currentText = Messages.JudgeBelow07
                End If
            Else
                _currentText = Messages.NonWoodJudge
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + 110
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.3!
            _currentY = _currentY + 3
            ' The table's bottom edge is drawn with the 0.3 pen set just above. The side borders
            ' that follow use the same width.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ' _startY still marks the top of the header row, so these outer borders and column
            ' dividers span the whole table. They are drawn last because the bottom is known only
            ' after every floor has been laid out.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
            ' The right border runs from the header's top rule to this bottom rule, so its length
            ' grows with the number of floors.
            g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

            ボールペン0.Width = 0.1!
            ' The dividers at 30, 60 and 100 separate the floor, direction, score and judgement
            ' columns.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _startY, (SharedState.PLeft + 30) * 1.0#, _currentY)
            ' The divider at 60 splits the direction column from the score column, and the one at
            ' 100 splits the score from the judgement.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 60) * 1.0#, _startY, (SharedState.PLeft + 60) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 100) * 1.0#, _startY, (SharedState.PLeft + 100) * 1.0#, _currentY)

            ボールペン0.Width = 0.3!
            ' The legend table starts 2 units below. The score range is centred on 30 and the
            ' judgement on 120, with the divider at 60 drawn once the legend is finished.
            _currentY = _currentY + 2
            ' _startY is reused for the legend's top. The per-floor table's borders have already
            ' been drawn from the old value, so nothing else needs it.
            _startY = _currentY
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            _currentText = Messages.ScoreColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            ' Legend headers are centred on 30, the middle of 0–60, and on 120, the middle of
            ' 60–180.
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.JudgeColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' The legend header row is 6 tall, like the data rows, and is closed by the 0.1 rule
            ' below.
            _currentY = _currentY + 3

            ボールペン0.Width = 0.1!
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' The three legend rows run in the same order as the judgement tests at 641–646: at
            ' least 1.0, at least 0.7, below 0.7.
            _currentText = Messages.RangeAtLeast10
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' The legend prints the LegendJudge messages, which are separate from the Judge
            ' messages printed per floor. Changing one set does not change the other.
            _currentText = Messages.LegendJudgeAtLeast10
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' The middle band's range text is centred in the left cell, like the row above.
            _currentText = Messages.RangeAtLeast07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.LegendJudgeAtLeast07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' No width is set here, so the pen keeps the 0.1 set before the previous row. One pen
            ' is reused throughout, and every line takes the width last assigned above it.
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' This last band covers scores under 0.7, which is everything the two tests above
            ' reject.
            _currentText = Messages.RangeBelow07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.LegendJudgeBelow07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.3!
            _currentY = _currentY + 3
            ' The legend closes with the 0.3 pen, matching its top rule.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ' These side borders reach back to the legend's own top at 986, not to the per-floor
            ' table.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
            g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

            ボールペン0.Width = 0.1!
            ' A single 0.1 divider at 60 is all the legend has. It has no direction or floor
            ' columns.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 60) * 1.0#, _startY, (SharedState.PLeft + 60) * 1.0#, _currentY)

        Else

            ' The rank layout has the same geometry as the judgement layout above. The rank texts
            ' are taken from the maincad 判定 labels rather than worked out here.
            _currentText = Messages.RankColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 140) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            ' The rank header takes the fourth column at the same centre of 140 as the judgement
            ' header.
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ' The floor skeleton matches the judgement layout: Kaidate 0 gives only the first
            ' floor, 1 adds the second, and higher values add the third on top.
            If SharedState.Kaidate = 0 Then
            Else
                If SharedState.Kaidate = 1 Then
                Else
                    _currentY = _currentY + 3
                    _currentText = Messages.Floor3Caption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    _currentText = Messages.XDirectionCaption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ' The third-floor X score is taken straight from the label text, as in the
                    ' judgement layout.
                    _currentText = maincad.Label精評3階X点.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ' This branch copies the 判定 label as it stands and makes no threshold test.
                    _currentText = maincad.Label精評3階X判定.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = SharedState.PLeft + 110
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ボールペン0.Width = 0.1!
                    _currentY = _currentY + 3
                    g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
                    _currentY = _currentY + 3
                    _currentText = Messages.YDirectionCaption
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    _currentText = maincad.Label精評3階Y点.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                    ' The Y judgement is also copied from its label. No value is tested here.
                    _currentText = maincad.Label精評3階Y判定.Text
                    文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                    文字位置X = SharedState.PLeft + 110
                    文字位置Y = _currentY - 文字サイズS.Height / 2
                    g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                    ボールペン0.Width = 0.1!
                    _currentY = _currentY + 3
                    g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

                End If

                _currentY = _currentY + 3
                _currentText = Messages.Floor2Caption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                _currentText = Messages.XDirectionCaption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                ' The second floor's scores follow the same Check非木造割増2 substitution used in the
                ' judgement layout.
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = maincad.Label精評2階X点.Text
                Else
                    _currentText = Messages.NonWoodScore
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                ' The judgement here comes from the 判定 label even when Check非木造割増2 has replaced
                ' the score with NonWoodScore.
                _currentText = maincad.Label精評2階X判定.Text
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 110
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)


                ボールペン0.Width = 0.1!
                _currentY = _currentY + 3
                g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
                _currentY = _currentY + 3
                _currentText = Messages.YDirectionCaption
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = maincad.Label精評2階Y点.Text
                Else
                    _currentText = Messages.NonWoodScore
                End If
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
                ' The Y judgement label is copied unchanged, like the X one above.
                _currentText = maincad.Label精評2階Y判定.Text
                文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 110
                文字位置Y = _currentY - 文字サイズS.Height / 2
                g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

                ボールペン0.Width = 0.1!
                _currentY = _currentY + 3
                g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            End If

            ' The first-floor block is drawn in every case, and it sits directly below the last
            ' rule drawn above it.
            _currentY = _currentY + 3
            _currentText = Messages.Floor1Caption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 15) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = (_currentY + 3) - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = Messages.XDirectionCaption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            If maincad.Check非木造割増1.Checked = False Then
                _currentText = maincad.Label精評1階X点.Text
            Else
                _currentText = Messages.NonWoodScore
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' As on the second floor, the judgement label is printed whatever Check非木造割増1 holds,
            ' even when the score cell shows NonWoodScore.
            _currentText = maincad.Label精評1階X判定.Text
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + 110
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            _currentText = Messages.YDirectionCaption
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 45) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            If maincad.Check非木造割増1.Checked = False Then
                ' The Y score uses the same Check非木造割増1 substitution as the X score.
                _currentText = maincad.Label精評1階Y点.Text
            Else
                _currentText = Messages.NonWoodScore
            End If
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 80) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = maincad.Label精評1階Y判定.Text
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = SharedState.PLeft + 110
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.3!
            _currentY = _currentY + 3
            ' The table's bottom edge uses 0.3, as in the judgement layout.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            ' The borders and dividers are drawn from _startY after the last floor, for the same
            ' reason as in the judgement layout.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
            g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

            ボールペン0.Width = 0.1!
            ' These are the same three column dividers as at 978–980, spanning every floor drawn.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 30) * 1.0#, _startY, (SharedState.PLeft + 30) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 60) * 1.0#, _startY, (SharedState.PLeft + 60) * 1.0#, _currentY)
            g.DrawLine(ボールペン0, (SharedState.PLeft + 100) * 1.0#, _startY, (SharedState.PLeft + 100) * 1.0#, _currentY)

            ボールペン0.Width = 0.3!
            ' The rank legend has four bands, one more than the judgement legend, to match the 1.5
            ' split used for the overall rating.
            _currentY = _currentY + 2
            ' The rank legend gets its own top, so its frame does not extend into the table above.
            _startY = _currentY
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            _currentText = Messages.ScoreColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.RankColumn
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentY = _currentY + 3

            ボールペン0.Width = 0.1!
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' The four rows run in the order of the rank tests at 649–656, from the highest band
            ' down.
            _currentText = Messages.RangeAtLeast15
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            ' The rank legend reuses the Rank messages printed for the overall rating, so the
            ' legend and the rating always show the same wording.
            _currentText = Messages.RankAtLeast15
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.1!
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' This band is the range from 1.0 up to, but not including, 1.5. A score of exactly
            ' 1.5 belongs to the row above.
            _currentText = Messages.RangeAtLeast10Below15
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.RankAtLeast10
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' The pen still has the 0.1 width set two rows earlier.
            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' The 0.7 band is centred like the rows above, in the left cell.
            _currentText = Messages.RangeAtLeast07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.RankAtLeast07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentY = _currentY + 3
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
            _currentY = _currentY + 3
            ' This last band covers everything below 0.7, matching the final Else at 656.
            _currentText = Messages.RangeBelow07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 30) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
            _currentText = Messages.RankBelow07
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 120) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ボールペン0.Width = 0.3!
            _currentY = _currentY + 3
            ' The rank legend's bottom edge uses 0.3, and the two side borders after it use the
            ' same width.
            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

            g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
            g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

            ボールペン0.Width = 0.1!
            ' The single 0.1 divider at 60 separates ranges from ranks.
            g.DrawLine(ボールペン0, (SharedState.PLeft + 60) * 1.0#, _startY, (SharedState.PLeft + 60) * 1.0#, _currentY)
        End If

        ' Both layouts rejoin here, and the parts section starts 5 below whichever legend was
        ' drawn last.
        _currentY = _currentY + 5
        文字サイズ = 10.5
        表題.Dispose()
        表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
        ' The parts heading uses the same 10.5-point size and left offset as the results heading.
        _currentText = Messages.PartsHeading
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 5
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

        文字サイズ = 9
        表題.Dispose()
        表題 = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)

        ボールペン0.Width = 0.3!
        _currentY = _currentY + 3
        ' _startY now marks the top of the parts table. The dividers at 15 and 65 and the side
        ' borders all start from here.
        _startY = _currentY
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        ' The parts header row is 5 units tall: 2.5 to the text centre and 2.5 to the rule below.
        _currentY = _currentY + 2.5
        ' PartsColumn is centred on 40, the middle of 15–65. FindingsColumn is centred on 122.5,
        ' the middle of 65–180.
        _currentText = Messages.PartsColumn
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 40) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        _currentText = Messages.FindingsColumn
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = ((SharedState.PLeft + 122.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        ボールペン0.Width = 0.1!
        _currentY = _currentY + 2.5
        ' A diagonal from the table's top-left corner to PLeft+15 on the header rule crosses out
        ' the header cell of the 15-wide mark column.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, (SharedState.PLeft + 15) * 1.0#, _currentY)
        ' The header's bottom rule uses 0.1. The same width carries through every part row until
        ' the last one.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        ' Part names start at PLeft+17, 2 units inside the divider at 15.
        _currentText = Messages.PartName1
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        ' Findings are printed only for a checked part. An unchecked part shows UncheckedMark, and
        ' any text in its findings box is not printed.
        If maincad.CheckPrecisionPart1.Checked = True Then
            ' The mark is centred on 7.5, the middle of the 15-wide mark column.
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            ' WrapTextToLines takes no arguments. The findings text and the 66 limit are placed in
            ' _currentText and _byteLimit first, and the result is read back from _lineCount and
            ' _lineBuffer.
            _currentText = maincad.TextPrecisionPartFinding1.Text
            ' Each of the six parts sets the same 66 before wrapping, so every findings column has
            ' the same limit.
            _byteLimit = 66
            WrapTextToLines()
            ' Lines are spaced 3.5 apart from the row's first text centre, so a third line sits at
            ' +7 and the next rule comes at +9.5. A fourth line would sit at +10.5, past that
            ' rule, so the count is capped at 3.
            If _lineCount > 3 Then
                _lineCount = 3
            End If

            ' _lineBuffer is read zero-based while the counter starts at 1, hence 行番号 - 1. A count
            ' of 0 draws nothing.
            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        ' Each part row is 12 units tall: 2.5 down to the first text centre, then 9.5 down to the
        ' next rule. The height is the same whether or not findings were printed.
        _currentY = _currentY + 9.5
        ' This rule is placed from the row's first text centre, not from the number of lines
        ' drawn, so every part row has the same height.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.PartName2
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        ' Parts 2 to 6 repeat part 1's steps, each with its own checkbox, findings box and
        ' PartName message. Only the text sources change.
        If maincad.CheckPrecisionPart2.Checked = True Then
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = maincad.TextPrecisionPartFinding2.Text
            _byteLimit = 66
            ' _lineCount and _lineBuffer are overwritten by this call, so the cap below has to be
            ' applied again for this part.
            WrapTextToLines()
            If _lineCount > 3 Then
                _lineCount = 3
            End If

            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        _currentY = _currentY + 9.5
        ' This rule closes part 2's row and opens part 3's, 12 below the previous rule.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.PartName3
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        If maincad.CheckPrecisionPart3.Checked = True Then
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = maincad.TextPrecisionPartFinding3.Text
            _byteLimit = 66
            ' This is part 3's findings text, wrapped with the same limit and read back through
            ' the same two fields.
            WrapTextToLines()
            If _lineCount > 3 Then
                _lineCount = 3
            End If

            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        _currentY = _currentY + 9.5
        ' This rule closes part 3's row and opens part 4's.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.PartName4
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        If maincad.CheckPrecisionPart4.Checked = True Then
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = maincad.TextPrecisionPartFinding4.Text
            _byteLimit = 66
            ' Part 4's wrap replaces part 3's lines before they are drawn, which is why each part
            ' draws its lines straight after its own call.
            WrapTextToLines()
            If _lineCount > 3 Then
                _lineCount = 3
            End If

            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        _currentY = _currentY + 9.5
        ' This rule closes part 4's row and opens part 5's.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.PartName5
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        If maincad.CheckPrecisionPart5.Checked = True Then
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = maincad.TextPrecisionPartFinding5.Text
            _byteLimit = 66
            ' Part 5's findings are wrapped the same way, and the same three-line cap follows.
            WrapTextToLines()
            If _lineCount > 3 Then
                _lineCount = 3
            End If

            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        _currentY = _currentY + 9.5
        ' This rule closes part 5's row and opens part 6's, the last part.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.PartName6
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = SharedState.PLeft + 17
        文字位置Y = _currentY - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        If maincad.CheckPrecisionPart6.Checked = True Then
            _currentText = Messages.CheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)

            _currentText = maincad.TextPrecisionPartFinding6.Text
            _byteLimit = 66
            ' Part 6's findings are the last text wrapped on this page.
            WrapTextToLines()
            If _lineCount > 3 Then
                _lineCount = 3
            End If


            For 行番号 = 1 To _lineCount
                文字サイズS = g.MeasureString(CStr(_lineBuffer(行番号 - 1)), 表題, 5000, Ａ_Ｂ以下区画)
                文字位置X = SharedState.PLeft + 67
                文字位置Y = (_currentY + 3.5 * (行番号 - 1)) - 文字サイズS.Height / 2
                g.DrawString(CStr(_lineBuffer(行番号 - 1)), 表題, Brushes.Black, 文字位置X, 文字位置Y)
            Next
        Else
            _currentText = Messages.UncheckedMark
            文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
            文字位置X = ((SharedState.PLeft + 7.5) * 1.0# - 文字サイズS.Width / 2) * 1.0#
            文字位置Y = _currentY - 文字サイズS.Height / 2
            g.DrawString(_currentText, 表題, Brushes.Black, 文字位置X, 文字位置Y)
        End If

        ボールペン0.Width = 0.3!
        ' The last row is closed with the heavier 0.3 pen, as it is the table's outer edge.
        _currentY = _currentY + 9.5
        ' This 0.3 rule is the table's bottom edge, 12 below the last rule, like every other part
        ' row.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _currentY, (SharedState.PLeft + 180) * 1.0#, _currentY)

        ' The borders and the 15 and 65 dividers run from _startY, the top of the parts header
        ' row. They are drawn once all six rows are done.
        g.DrawLine(ボールペン0, SharedState.PLeft * 1.0#, _startY, SharedState.PLeft * 1.0#, _currentY)
        ' The side borders span the header and all six rows. Six rows of 12 and a header of 5 put
        ' this edge 77 below _startY.
        g.DrawLine(ボールペン0, ((SharedState.PLeft + 180) * 1.0#), _startY, ((SharedState.PLeft + 180) * 1.0#), _currentY)

        ボールペン0.Width = 0.1!
        ' The divider at 15 bounds the mark column, and the divider at 65 separates part names
        ' from findings. Both are drawn in 0.1.
        g.DrawLine(ボールペン0, (SharedState.PLeft + 15) * 1.0#, _startY, (SharedState.PLeft + 15) * 1.0#, _currentY)
        g.DrawLine(ボールペン0, (SharedState.PLeft + 65) * 1.0#, _startY, (SharedState.PLeft + 65) * 1.0#, _currentY)
        表題.Dispose()
        ボールペン0.Dispose()
        ブラシ0.Dispose()
        ' Exit Sub keeps a successful run from falling through into the L1 handler below.
        Exit Sub
' Reached through On Error GoTo from any failing statement above. Whatever was already drawn stays
' on the page, and the large silver text is drawn over it.
L1:
        文字サイズ = 72
        表題.Dispose()
        表題 = New Font(Messages.BoldFontName, 文字サイズ, FontStyle.Bold)
        ' The watermark uses 72-point bold BoldFontName. It is centred horizontally on a fixed
        ' 105, whatever PLeft is, and vertically on PTop+140.
        _currentText = Messages.ErrorWatermark
        文字サイズS = g.MeasureString(_currentText, 表題, 5000, Ａ_Ｂ以下区画)
        文字位置X = 105 - 文字サイズS.Width / 2
        文字位置Y = ((SharedState.PTop + 140) * 1.0#) - 文字サイズS.Height / 2
        g.DrawString(_currentText, 表題, Brushes.Silver, 文字位置X, 文字位置Y)
        表題.Dispose()
        ボールペン0.Dispose()
        ブラシ0.Dispose()
    End Sub
End Class
End Namespace
