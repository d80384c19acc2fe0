' Draws the upper table of the wall-quantity printout onto the given Graphics: a two-line heading,
' ten fixed row blocks read from SharedState.KabeYoso, and the ruled grid around them. The shared
' field _currentY carries the vertical position. The method advances it while drawing and leaves
' it at the table's bottom border, so later drawing continues below. _startY records the table's
' top, so the vertical rules can be drawn last, once the full height is known. Column x positions
' are offsets from SharedState.PLeft across a 180-unit width, and the right-hand extra column is
' filled only when SharedState.TaiShindan is 2.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    '************************************************************************************
    '*  「壁量計算」印刷                                                                *
    '************************************************************************************
    Private Sub DrawWallSpec1UpperTable(ByVal g As Graphics)

        ' Pen and brush start black. The pen width switches between 0.3 for the outer border and
        ' 0.1 for inner rules. The brush is later recoloured grey only for shaded cells, because
        ' all text is drawn with Brushes.Black.
        Dim 罫線 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim ブラシ As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0))) '文字色設定 黒
        Dim 文字サイズ As Single = 9.0
        Dim フォント As New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
        Dim stT As Single, stL As Single      'センタリング用
        Dim sf As New StringFormat
        Dim sizes(4) As Single

        ' From here any runtime error skips the rest of the drawing and goes to INSATU_ERR. That
        ' includes Space receiving a negative count when a value to be padded is longer than ten
        ' characters.
        On Error GoTo INSATU_ERR

        ''-----------------------------------------------壁量計算見出し
        文字サイズ = 9
        フォント.Dispose()
        フォント = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
        罫線.Width = 0.3
        ' The table starts 12 below wherever the previous section left _currentY, and _startY
        ' keeps this top edge for the vertical rules drawn after the loop.
        _currentY = _currentY + 12
        _startY = _currentY
        g.DrawLine(罫線, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 3
        '壁量計算
        _currentText = Messages.ins()
        ' Each heading label is centred on a column middle by subtracting half its measured width
        ' and height; the first column spans PLeft to PLeft+15, so its centre is PLeft+7.5. Labels
        ' placed at _currentY+1.5 sit midway between the two heading lines at _currentY and
        ' _currentY+3.
        Dim ff1 As SizeF = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(SharedState.PLeft + 7.5 - (ff1.Width / 2))
        stT = CSng((_currentY + 1.5) - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        '方向
        _currentText = Messages.jtb()
        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(SharedState.PLeft + 22.5 - (ff1.Width / 2))
        stT = CSng((_currentY + 1.5) - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        '番号
        _currentText = Messages.jtc()
        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(SharedState.PLeft + 80 - (ff1.Width / 2))
        stT = CSng((_currentY + 1.5) - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        '有効長さ
        _currentText = Messages.jpy()
        ' The value columns have two stacked heading lines: this one at _currentY and a second one
        ' after the 3-unit advance below.
        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(SharedState.PLeft + 150 - (ff1.Width / 2))
        stT = CSng(_currentY - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        '資料2の場合
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss()
            ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
            stL = CSng(SharedState.PLeft + 170 - (ff1.Width / 2))
            stT = CSng(_currentY - (ff1.Height / 2))
            g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        End If
        ' This 3-unit step moves to the second heading line; the loop's first advance then places
        ' the rule under the heading.
        _currentY = _currentY + 3
        _currentText = Messages.jmw()
        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(SharedState.PLeft + 150 - (ff1.Width / 2))
        stT = CSng(_currentY - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        '資料2の場合
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx()
            ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
            stL = CSng(SharedState.PLeft + 170 - (ff1.Width / 2))
            stT = CSng(_currentY - (ff1.Height / 2))
            g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
        End If
        Dim i As Integer
        ' Ten row blocks are always ruled, one for each KabeYoso row 0 to 9. Each block advances
        ' _currentY by 3 + 7 × 2.8 = 22.6 and holds four sub-lines separated by rules.
        For i = 0 To 9
            罫線.Width = 0.1
            _currentY = _currentY + 3
            g.DrawLine(罫線, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            _currentY = _currentY + 2.8
            ' A row whose column 6 value is not positive gets its rules but no text, so unused
            ' rows still appear as empty grid. Val gives 0 for empty or non-numeric text, which
            ' also blanks the row.
            If Val(SharedState.KabeYoso(i, 6)) > 0 Then
                '方向
                _currentText = Messages.jns()
                ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                stL = CSng(SharedState.PLeft + 22.5 - (ff1.Width / 2))
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                '番号
                _currentText = SharedState.KabeYoso(i, 0)
                stL = CSng(SharedState.PLeft + 35)
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                '有効長さ
                If Val(SharedState.KabeYoso(i, 3)) > 0 Then
                    ' This is the right-alignment pattern used throughout. The value is padded on
                    ' the left to ten characters and measured, then placed so its right edge falls
                    ' at PLeft+153 (PLeft+173 in the extra column). A value longer than ten
                    ' characters gives Space a negative count and raises an error.
                    _currentText = Format(SharedState.KabeYoso(i, 3), Messages.idb())
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                    stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                    stT = CSng(_currentY - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                End If
                '資料2の場合
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(i, 8)) > 0 Then
                        ' Column 8 is printed as stored, without the idb format applied to column
                        ' 3.
                        _currentText = SharedState.KabeYoso(i, 8)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                End If
            End If
            ' This rule starts at PLeft+15, leaving the first column open so that one row label
            ' spans the whole block.
            _currentY = _currentY + 2.8
            g.DrawLine(罫線, CSng(SharedState.PLeft + 15), _currentY, CSng(SharedState.PLeft + 180), _currentY) '枠線

            '-----------------------------------------------壁量計算データ部分
            _currentY = _currentY + 2.8
            If Val(SharedState.KabeYoso(i, 6)) > 0 Then
                ' i alone selects the row label, so each of the ten rows has a fixed label
                ' whatever its data; exactly one of these tests matches, because i runs from 0 to
                ' 9.
                If i = 0 Then
                    _currentText = Messages.iqy()
                End If
                If i = 1 Then
                    _currentText = Messages.iqz()
                End If
                If i = 2 Then
                    _currentText = Messages.ira()
                End If
                If i = 3 Then
                    _currentText = Messages.irb()
                End If
                If i = 4 Then
                    _currentText = Messages.irc()
                End If
                If i = 5 Then
                    _currentText = Messages.ird()
                End If
                If i = 6 Then
                    _currentText = Messages.ire()
                End If
                If i = 7 Then
                    _currentText = Messages.irf()
                End If
                If i = 8 Then
                    _currentText = Messages.irg()
                End If
                If i = 9 Then
                    _currentText = Messages.irh()
                End If
                ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                stL = CSng(SharedState.PLeft + 7.5 - (ff1.Width / 2))
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                _currentText = Messages.jph()
                ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                stL = CSng(SharedState.PLeft + 22.5 - (ff1.Width / 2))
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                '番号
                _currentText = SharedState.KabeYoso(i, 1)
                stL = CSng(SharedState.PLeft + 35)
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                '補正値
                If SharedState.KabeYoso(i, 12) = 1 Or SharedState.KabeYoso(i, 12) = 2 Or SharedState.KabeYoso(i, 12) = 3 Then
                    文字サイズ = 7
                    フォント.Dispose()
                    フォント = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
                    If SharedState.KabeYoso(i, 12) = 1 Then
                        _currentText = Messages.jtd()
                    End If
                    If SharedState.KabeYoso(i, 12) = 2 Then
                        _currentText = Messages.jte()
                    End If
                    If SharedState.KabeYoso(i, 12) = 3 Then
                        _currentText = Messages.jtf()
                    End If
                    ' In the 7-point layout the two lines sit 1.3 above and 1.3 below the
                    ' sub-line's centre, and the labels are right-aligned at PLeft+138.
                    ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                    stL = CSng(SharedState.PLeft + 138 - (ff1.Width))
                    stT = CSng(_currentY - 1.3 - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画

                    ' Column 7 is the factor that the corrected values below multiply by.
                    _currentText = Messages.jtg() & Format(SharedState.KabeYoso(i, 7), Messages.idb)
                    ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                    stL = CSng(SharedState.PLeft + 138 - (ff1.Width))
                    stT = CSng(_currentY + 1.3 - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    If Val(SharedState.KabeYoso(i, 4)) > 0 Then
                        _currentText = Messages.jql() & Format(SharedState.KabeYoso(i, 4), Messages.idb)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ' The text is measured before ihu is appended, so the value itself aligns
                        ' at PLeft+153 and the suffix extends to the right of that edge.
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        _currentText = _currentText + Messages.ihu()
                        stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                        stT = CSng(_currentY - 1.3 - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                        ' The first of jth, jti, jtj or jtk found in column 1 sets a base of 2.4,
                        ' 2.8, 3.5 or 3.9, and only the excess of column 4 over that base is
                        ' multiplied by column 7. With no match the whole value is scaled. Adding
                        ' 0.01 before Fix keeps results such as 269.9999 from being truncated
                        ' down. Example: column 4 = 3.0, factor 0.5, base 2.4 gives (0.6 × 0.5 +
                        ' 2.4) × 100 + 0.01 = 270.01, which Fix cuts to 270, so 2.7 is then
                        ' formatted with idb.
                        If InStr(SharedState.KabeYoso(i, 1), Messages.jth) > 0 Then
                            _currentText = Format(Fix(((Val(SharedState.KabeYoso(i, 4)) - 2.4) * Val(SharedState.KabeYoso(i, 7)) + 2.4) * 100 + 0.01) / 100, Messages.idb)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jti) > 0 Then
                            _currentText = Format(Fix(((Val(SharedState.KabeYoso(i, 4)) - 2.8) * Val(SharedState.KabeYoso(i, 7)) + 2.8) * 100 + 0.01) / 100, Messages.idb)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jtj) > 0 Then
                            _currentText = Format(Fix(((Val(SharedState.KabeYoso(i, 4)) - 3.5) * Val(SharedState.KabeYoso(i, 7)) + 3.5) * 100 + 0.01) / 100, Messages.idb)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jtk) > 0 Then
                            _currentText = Format(Fix(((Val(SharedState.KabeYoso(i, 4)) - 3.9) * Val(SharedState.KabeYoso(i, 7)) + 3.9) * 100 + 0.01) / 100, Messages.idb)
                        Else
                            _currentText = Format(Fix(Val(SharedState.KabeYoso(i, 4)) * Val(SharedState.KabeYoso(i, 7)) * 100 + 0.01) / 100, Messages.idb)
                        End If
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                        stT = CSng(_currentY + 1.3 - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                    ' The extra column repeats the same correction on column 9 with bases 480,
                    ' 560, 680 and 750 and truncates to a whole number. Example: column 9 = 600,
                    ' factor 0.5, base 480 gives 120 × 0.5 + 480.01 = 540.01, printed as 540 with
                    ' no format applied.
                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(i, 9)) > 0 Then
                        _currentText = Messages.jql() & SharedState.KabeYoso(i, 9)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        _currentText = _currentText + Messages.ihu()
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY - 1.3 - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                        If InStr(SharedState.KabeYoso(i, 1), Messages.jth) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i, 9)) - 480) * Val(SharedState.KabeYoso(i, 7)) + 480.01)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jti) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i, 9)) - 560) * Val(SharedState.KabeYoso(i, 7)) + 560.01)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jtj) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i, 9)) - 680) * Val(SharedState.KabeYoso(i, 7)) + 680.01)
                        ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.jtk) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i, 9)) - 750) * Val(SharedState.KabeYoso(i, 7)) + 750.01)
                        Else
                            _currentText = Fix(Val(SharedState.KabeYoso(i, 9)) * Val(SharedState.KabeYoso(i, 7)) + 0.01)
                        End If
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY + 1.3 - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                    文字サイズ = 9
                    フォント.Dispose()
                    フォント = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
                Else
                    文字サイズ = 9
                    フォント.Dispose()
                    フォント = New Font(SharedState.InsatuFont, 文字サイズ, FontStyle.Regular)
                    ' Without a correction code, column 4 is printed on a single line centred
                    ' vertically on the sub-line.
                    If Val(SharedState.KabeYoso(i, 4)) > 0 Then
                        _currentText = Format(SharedState.KabeYoso(i, 4), Messages.idb)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                    ' Column 9 goes to the extra column only when TaiShindan is 2, and it is
                    ' printed as stored.
                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(i, 9)) > 0 Then
                        _currentText = SharedState.KabeYoso(i, 9)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                End If
            End If
            '-----------------------------------------------存在壁長さ
            _currentY = _currentY + 2.8
            g.DrawLine(罫線, CSng(SharedState.PLeft + 15), _currentY, CSng(SharedState.PLeft + 180), _currentY) '枠線
            _currentY = _currentY + 2.8
            ' On this sub-line, column 2 is text at PLeft+35, and column 5 is right-aligned at
            ' PLeft+153. When TaiShindan is 2, column 10 also goes in the extra column.
            If Val(SharedState.KabeYoso(i, 6)) > 0 Then
                _currentText = Messages.jjw()
                ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                stL = CSng(SharedState.PLeft + 22.5 - (ff1.Width / 2))
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                '壁種類
                _currentText = SharedState.KabeYoso(i, 2)
                stL = CSng(SharedState.PLeft + 35)
                stT = CSng(_currentY - (ff1.Height / 2))
                g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                If Val(SharedState.KabeYoso(i, 5)) > 0 Then
                    _currentText = Format(SharedState.KabeYoso(i, 5), Messages.idb)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                    stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                    stT = CSng(_currentY - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                End If
                '資料2の場合
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(i, 10)) > 0 Then
                        _currentText = SharedState.KabeYoso(i, 10)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                End If
            End If

            '-----------------------------------------------壁倍率
            _currentY = _currentY + 2.8
            _currentY = _currentY + 2.8
            ' No rule is drawn above this sub-line at this point; the rule for that boundary is
            ' drawn at _currentY-2.8 at the end of the iteration.
            If Val(SharedState.KabeYoso(i, 6)) > 0 Then
                _currentText = Messages.joe()
                ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                ' When KanaKeisanCHK is 0 the label goes in the direction column. Otherwise it is
                ' centred at PLeft+132.5, with a short vertical divider at PLeft+125 spanning only
                ' this sub-line.
                If SharedState.KanaKeisanCHK = 0 Then
                    stL = CSng(SharedState.PLeft + 22.5 - (ff1.Width / 2))
                    stT = CSng(_currentY - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                Else
                    stL = CSng(SharedState.PLeft + 132.5 - (ff1.Width / 2))
                    stT = CSng(_currentY - (ff1.Height / 2))
                    g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    sizes(1) = CSng(SharedState.PLeft + 125)
                    sizes(2) = CSng(_currentY - 2.8)
                    sizes(3) = CSng(SharedState.PLeft + 125)
                    sizes(4) = CSng(_currentY + 2.8)
                    g.DrawLine(罫線, sizes(1), sizes(2), sizes(3), sizes(4)) '枠線
                End If
                'ブラシの色を設定する
                ブラシ.Color = (ColorTranslator.FromOle(RGB(208, 208, 208)))
                '四角を塗りつぶす
                sizes(1) = CSng(SharedState.PLeft + 140)
                ' The grey cell covers PLeft+140 to PLeft+160 and exactly the sub-line height
                ' (centre ± 2.8). It is painted before the text, so the text stays visible on top.
                sizes(2) = CSng(_currentY - 2.8)
                sizes(3) = 20
                sizes(4) = 5.6
                g.FillRectangle(ブラシ, sizes(1), sizes(2), sizes(3), sizes(4))
                If Val(SharedState.KabeYoso(i, 6)) > 0 Then
                    ' Val compares the two columns numerically. When column 18 is the larger, both
                    ' values are joined with jql and ihu into one string, centred at PLeft+150
                    ' rather than right-aligned.
                    If Val(SharedState.KabeYoso(i, 18)) > Val(SharedState.KabeYoso(i, 6)) Then
                        _currentText = Format(SharedState.KabeYoso(i, 6), Messages.idb) & Messages.jql() & Format(SharedState.KabeYoso(i, 18), Messages.idb) & Messages.ihu()
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 150 - (ff1.Width / 2))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    Else
                        _currentText = Format(SharedState.KabeYoso(i, 6), Messages.idb)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 153 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                End If
                '資料2の場合
                If SharedState.TaiShindan = 2 Then
                    'ブラシの色を設定する
                    ブラシ.Color = (ColorTranslator.FromOle(RGB(208, 208, 208)))
                    '四角を塗りつぶす
                    sizes(1) = CSng(SharedState.PLeft + 160)
                    ' The second grey cell covers the extra column from PLeft+160 to PLeft+180,
                    ' and column 11 is drawn over it as stored.
                    sizes(2) = CSng(_currentY - 2.8)
                    sizes(3) = 20
                    sizes(4) = 5.6
                    g.FillRectangle(ブラシ, sizes(1), sizes(2), sizes(3), sizes(4))
                    If Val(SharedState.KabeYoso(i, 11)) > 0 Then
                        _currentText = SharedState.KabeYoso(i, 11)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
                        stL = CSng(SharedState.PLeft + 173 - (ff1.Width))
                        stT = CSng(_currentY - (ff1.Height / 2))
                        g.DrawString(_currentText, フォント, Brushes.Black, stL, stT) '項目名描画
                    End If
                End If
            End If
            '-----------------------------------------------壁量計算データ部分　外枠
            sizes(1) = CSng(SharedState.PLeft + 15)
            ' This rule separates the multiplier sub-line from the one above it and is drawn in
            ' every iteration, blank rows included.
            sizes(2) = CSng(_currentY - 2.8)
            sizes(3) = CSng(SharedState.PLeft + 180)
            sizes(4) = CSng(_currentY - 2.8)
            g.DrawLine(罫線, sizes(1), sizes(2), sizes(3), sizes(4)) '枠線
        Next

        罫線.Width = 0.3
        ' After the loop the bottom border goes 2.8 below the last sub-line's centre, and
        ' _currentY stays there for whatever is drawn next.
        _currentY = _currentY + 2.8
        g.DrawLine(罫線, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        ' The outer verticals run from _startY to the final _currentY, which is why they can only
        ' be drawn once the loop has finished.
        g.DrawLine(罫線, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(罫線, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

        罫線.Width = 0.1
        ' The inner column rules at 15, 30, 140 and 160 span the heading and all rows; the one at
        ' 160 is drawn even when the extra column is unused.
        g.DrawLine(罫線, CSng(SharedState.PLeft + 15), _startY, CSng(SharedState.PLeft + 15), _currentY)
        g.DrawLine(罫線, CSng(SharedState.PLeft + 30), _startY, CSng(SharedState.PLeft + 30), _currentY)
        g.DrawLine(罫線, CSng(SharedState.PLeft + 140), _startY, CSng(SharedState.PLeft + 140), _currentY)
        g.DrawLine(罫線, CSng(SharedState.PLeft + 160), _startY, CSng(SharedState.PLeft + 160), _currentY)
        罫線.Dispose()
        ブラシ.Dispose()
        フォント.Dispose()
        sf.Dispose()
        ' Exit Sub keeps the normal path from falling through into the error handler.
        Exit Sub

' The handler does not erase anything already drawn. It switches to a 72-point bold font whose
' family comes from Messages.ә, then draws iqx in silver centred at x = 105 and PTop+140,
' independent of PLeft. It then disposes the same objects as the normal path.
INSATU_ERR:
        文字サイズ = 72
        フォント.Dispose()
        フォント = New Font(Messages.ә(), 文字サイズ, FontStyle.Bold)
        _currentText = Messages.iqx()
        ff1 = g.MeasureString(_currentText, フォント, 5000, sf)
        stL = CSng(105 - (ff1.Width / 2))
        stT = CSng(SharedState.PTop + 140 - (ff1.Height / 2))
        g.DrawString(_currentText, フォント, Brushes.Silver, stL, stT) '項目名描画
        罫線.Dispose()
        ブラシ.Dispose()
        フォント.Dispose()
        sf.Dispose()

    End Sub
End Class
End Namespace
