' Prints a ruled table onto a Graphics surface. The header row holds one axis name per entry, and
' the value rows each take one column of SharedState.KenkokuSetugo1 for every entry whose column
' 15 equals Messages.isr. Two extra rows and some trailing notes are optional. Layout comes from
' shared class state: _cachedFeedSetting = 1 selects a half-scale variant, _detailState scales the
' fonts and the column pitch, and _orientation sets which entry lands in the first column.
' _currentY is the running vertical cursor; it is read on entry and left below the table on exit,
' and the vertical rules are drawn last, from _startY down to it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Draws the table from top to bottom in a fixed order. Each row moves _currentY down before
    ''' its top rule and again before its text, and the text is centred on the cursor.
    ''' SharedState.PLeft is overwritten near the start and then used as the left edge for every
    ''' coordinate, so it must not change between the first rule and the closing vertical lines.
    ''' Every x formula below uses d for _detailState and k for the column number i − _orientation.
    ''' </summary>
    Private Sub DrawAxisFrameDetail(ByVal g As System.Drawing.Graphics)
        Dim pts() As Single
        Dim printFont As Font
        Dim i As Integer
        ' Starts at 9, is multiplied by _detailState, and is halved when _cachedFeedSetting is 1.
        ' For example, _detailState = 1 gives 9 at full scale and 4.5 in the variant.
        Dim fontSize As Single 'フォントサイズ(単位mm)
        Dim textBrush As SolidBrush
        ' One black pen is shared by every rule. Its width is set to 0.1 below, and it is disposed
        ' at the end together with the font, brush and format it was created with.
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        '直線色と太さ指定
        textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        '文字の色
        fontSize = 9
        ' This first font is only a placeholder. Both branches below dispose it and create the
        ' scaled font before any text is measured, so this size is never used for drawing.
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim x, y As Single
        ' A default StringFormat used only when measuring text. The DrawString calls in this
        ' method are made without it.
        Dim fmt As New Drawing.StringFormat
        '座標格納用
        ReDim pts(4)
        Dim textSize As SizeF
        ' Holds column 15 of the current entry. Only entries whose value equals Messages.isr
        ' produce cells. A skipped entry still uses up a column position, because x is computed
        ' from i rather than from a count of drawn cells.
        Dim rowKind As String
        rowKind = ""
        linePen.Width = 0.1
        '枠外にうまく収まらない時の処理
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            fontSize = 9 * _detailState / 2 'フォントサイズ(単位mm)
            ' In the variant the font is half the normal scaled size, which matches the halved
            ' column pitch used in every x formula below.
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            ' Picks the left margin. With _leftOffset at most 5 the margin shrinks by that offset,
            ' so _leftOffset = 3 gives PLeft 57; any larger offset uses the fixed 55. The same
            ' rule further down gives 17 or 15.
            If _leftOffset <= 5 Then
                SharedState.PLeft = 60 - _leftOffset
            Else
                SharedState.PLeft = 55
            End If
            ' The variant moves the cursor down 4 before the heading label, half the 8 used at
            ' full scale.
            _currentY += 4
            ' More than ten entries make the variant use the full 175-wide table, so the table
            ' moves back to the narrow margin (20 − offset, or 15) used at full scale. With ten or
            ' fewer entries, the half-width 87.5 table stays at the wider margin.
            If SharedState.KenkokuSetugoCount > 10 Then
                If _leftOffset <= 5 Then
                    SharedState.PLeft = 20 - _leftOffset
                Else
                    SharedState.PLeft = 15
                End If
            End If
        Else
            ' Full-scale font size is 9 × _detailState; for example, _detailState = 2 gives 18.
            fontSize = 9 * _detailState 'フォントサイズ(単位mm)
            printFont.Dispose()
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            ' At full scale, _leftOffset = 3 gives PLeft 17, and any offset above 5 gives 15.
            If _leftOffset <= 5 Then
                SharedState.PLeft = 20 - _leftOffset
            Else
                SharedState.PLeft = 15
            End If
            _currentY += 8
        End If

        ' The heading label is drawn with its vertical centre on _currentY, inset 3 × _detailState
        ' from the left edge (half that in the variant). Every row label below uses the same
        ' inset.
        _currentText = Messages.ivo
        'ラベル25を取得
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
            x = SharedState.PLeft + (3 * _detailState / 2)
            ' Subtracting half the measured height centres the text on _currentY. Every DrawString
            ' call in this method sets y the same way, so the cursor always marks the vertical
            ' midline of the row being drawn.
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, textBrush, x, y)
            '描画
            If SharedState.KenkokuSetugoCount > 10 Then
                If _leftOffset <= 5 Then
                    SharedState.PLeft = 20 - _leftOffset
                Else
                    SharedState.PLeft = 15
                End If
            End If
        Else
            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
            x = SharedState.PLeft + (3 * _detailState)
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, textBrush, x, y)
            '描画
        End If
        ' After the heading, the cursor moves down 2 (4 at full scale). That position becomes
        ' _startY, the top end of every vertical rule drawn at the end.
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 2
        Else
            _currentY = _currentY + 4
        End If
        '開始地点座標
        _startY = _currentY
        '線の描画
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            ' Top rule of the table. It is 175 wide, or 87.5 (half of 175) in the variant when
            ' there are ten or fewer entries. Every horizontal rule below repeats this three-way
            ' choice.
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        ' Each row takes two cursor moves around its rule: 1 then 1.5 in the variant, 2.5 then 2.5
        ' at full scale. A row pitch is therefore 2.5 or 5 units, and the text sits 1.5 or 2.5
        ' below the rule above it.
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル26を取得
        _currentText = Messages.ivp
        ' The header row puts Messages.ivp in the label cell and then one centred axis name per
        ' entry.
        If _cachedFeedSetting = 1 Then
            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, textBrush, x, y)
            '描画
        Else
            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
            x = SharedState.PLeft + (3 * _detailState)

            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, textBrush, x, y)
            '描画
        End If
        If SharedState.KenkokuSetugoCount <> 0 Then
            ' Entries run from 1 + _orientation to KenkokuSetugoCount. The column number used for
            ' x is i − _orientation, so the first printed entry always lands in column 1. Every
            ' value row below uses the same range.
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then

                    ' An entry whose column 0 is zero gets no header cell and no marker, but the
                    ' value rows below still print its values, because they test only column 15.
                    If SharedState.KenkokuSetugo1(i, 0) <> 0 Then
                        '表示？
                        If SharedState.AxisDisplay = 1 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) Then
                            'ラベル21専用名称が選択されているが参照データがデフォルトなら名称は削除
                            If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = True Then
                                ' With the custom-name menu item checked, the cell shows column
                                ' 20. If that value equals Messages.П, the cell is left blank
                                ' instead.
                                If SharedState.KenkokuSetugo1(i, 20) = Messages.П Then
                                    _currentText = ""
                                Else
                                    _currentText = SharedState.KenkokuSetugo1(i, 20)
                                End If
                                'デフォルト
                            ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then
                                ' Default naming puts Messages.ist in front of the number from
                                ' column 0.
                                _currentText = Messages.ist & SharedState.KenkokuSetugo1(i, 0)
                            Else
                                'メニュー
                                If SharedState.XAxisLabel = 0 Then
                                    ' An XAxisLabel of 0 repeats the default prefixed form, and 3
                                    ' prints the bare number. Any other value has SharedState
                                    ' build the name.
                                    _currentText = Messages.ist & SharedState.KenkokuSetugo1(i, 0)
                                ElseIf SharedState.XAxisLabel = 3 Then
                                    _currentText = SharedState.KenkokuSetugo1(i, 0)
                                Else
                                    ' AxisDirection and AxisNameNumber are assigned before
                                    ' JikumeiHenko is called, and JikuNameHen is read after it.
                                    ' The call takes no arguments, so these shared fields are the
                                    ' only values handed over from here. Direction 1 is used in
                                    ' this X branch and 2 in the Y branch below.
                                    SharedState.AxisDirection = 1
                                    SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(i, 0)
                                    SharedState.JikumeiHenko()
                                    _currentText = SharedState.JikuNameHen
                                End If
                            End If

                        ElseIf SharedState.AxisDisplay = 2 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) Then
                            'ラベル21専用名称が選択されているが参照データがデフォルトなら名称は削除
                            If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = True Then
                                ' The Y-side branch runs when AxisDisplay is 2, or 3 with
                                ' NanameSinData(NTori, 0) equal to 4. It mirrors the X branch but
                                ' uses Messages.isu, YAxisLabel and direction 2.
                                If SharedState.KenkokuSetugo1(i, 20) = Messages.П Then
                                    _currentText = ""
                                Else
                                    _currentText = SharedState.KenkokuSetugo1(i, 20)
                                End If
                                'デフォルト
                            ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then
                                _currentText = Messages.isu & SharedState.KenkokuSetugo1(i, 0)
                            Else
                                'メニュー
                                If SharedState.YAxisLabel = 0 Then
                                    _currentText = Messages.isu & SharedState.KenkokuSetugo1(i, 0)
                                ElseIf SharedState.YAxisLabel = 3 Then
                                    ' As in the X branch, an option value of 3 gives the bare
                                    ' number from column 0 with no prefix.
                                    _currentText = SharedState.KenkokuSetugo1(i, 0)
                                Else
                                    SharedState.AxisDirection = 2
                                    SharedState.AxisNameNumber = SharedState.KenkokuSetugo1(i, 0)
                                    SharedState.JikumeiHenko()
                                    _currentText = SharedState.JikuNameHen
                                End If
                            End If
                        End If
                        ' Header cells are centred in their column. At full scale, x = PLeft + 25d
                        ' + 15kd − (w + 15d)/2, which is the column midpoint minus half the text
                        ' width w. With PLeft 15, d = 1 and k = 1, the column spans 40 to 55 and
                        ' the text is centred at 47.5.
                        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                        If _cachedFeedSetting = 1 Then
                            'パース表示の時
                            x = (SharedState.PLeft + (25 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - (textSize.Width + (15 * _detailState / 2)) / 2
                        Else
                            x = (SharedState.PLeft + (25 * _detailState)) + (((i - _orientation) * 15) * _detailState) - (textSize.Width + (15 * _detailState)) / 2
                        End If
                        ' The header name shares the row midline with the Messages.ivp label drawn
                        ' at the left.
                        y = _currentY - textSize.Height / 2
                        g.DrawString(_currentText, printFont, textBrush, x, y)
                        '描画
                        'ラベル29(偏芯率）
                        If SharedState.KenkokuSetugo1(i, 8) = 0.8 Then
                            _currentText = Messages.ivq
                            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                            If _cachedFeedSetting = 1 Then
                                'パース表示の時
                                x = (SharedState.PLeft + (25 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - (textSize.Width + (15 * _detailState / 2)) / 2
                                y = _currentY - 3 - textSize.Height / 2
                            Else
                                x = (SharedState.PLeft + (25 * _detailState)) + (((i - _orientation) * 15) * _detailState) - (textSize.Width + (15 * _detailState)) / 2
                                ' At full scale the marker sits 6 above the header midline. That
                                ' is further than the 2.5 gap to the rule above, so the marker is
                                ' drawn above the table's top rule.
                                y = _currentY - 6 - textSize.Height / 2
                            End If
                            g.DrawString(_currentText, printFont, textBrush, x, y)
                            '描画
                        End If
                    End If
                End If
            Next
        End If
        ' Rule under the header row. Before a rule the cursor moves 1 in the variant or 2.5 at
        ' full scale.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル27 No1変位を取得
        _currentText = Messages.ivr
        ' First value row: the Messages.ivr label, then column 6 of each entry formatted with
        ' Messages.ieo.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = Format(SharedState.KenkokuSetugo1(i, 6), Messages.ieo)

                    ' The text is padded on the left with spaces up to ten characters, so
                    ' MeasureString counts the padding in the width. Space raises an
                    ' ArgumentException for a negative count, so formatted text must not be longer
                    ' than ten characters.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        ' Value cells are right-aligned. Their right edge is PLeft + 22d + 15kd,
                        ' which is 3d short of the column's right rule at PLeft + 25d + 15kd. With
                        ' PLeft 15, d = 1 and k = 1, the text ends at 52 inside the 40–55 column;
                        ' the variant halves every d term.
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    ' The value shares its midline with the row label drawn before the loop.
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル28 No2変位を取得
        _currentText = Messages.ivs
        ' Second value row: the Messages.ivs label with column 7 for each entry, laid out exactly
        ' like the column 6 row.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = Format(SharedState.KenkokuSetugo1(i, 7), Messages.ieo)

                    ' The same ten-character padding rule applies: text longer than ten characters
                    ' fails in Space.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル29 (偏芯率)を取得
        _currentText = Messages.ivt
        ' Third value row: the Messages.ivt label with column 8. This is the column whose value of
        ' 0.8 added the marker above the header.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = Format(SharedState.KenkokuSetugo1(i, 8), Messages.ieo)

                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル30 No1垂直投影高さを取得
        _currentText = Messages.ivu
        ' Fourth value row: the Messages.ivu label with column 9.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = Format(SharedState.KenkokuSetugo1(i, 9), Messages.ieo)

                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル31 うちNo1変位を取得
        _currentText = Messages.ivv
        ' Row labelled Messages.ivv. Its values come from column 10, with a prefix chosen by
        ' column 32.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成

                    If SharedState.KenkokuSetugo1(i, 32) = 1 Then
                        ' Column 32 picks the prefix: 1 adds Messages.imu, 2 adds Messages.ivw,
                        ' and any other value prints the formatted number alone. The prefix counts
                        ' toward the ten-character padding limit.
                        _currentText = Messages.imu & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo)
                    ElseIf SharedState.KenkokuSetugo1(i, 32) = 2 Then
                        _currentText = Messages.ivw & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo)
                    End If

                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル32 うちNo2変位を取得
        _currentText = Messages.ivx
        ' Row labelled Messages.ivx with column 11 for each entry. This is the last row printed
        ' regardless of TasetuTiku.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = Format(SharedState.KenkokuSetugo1(i, 11), Messages.ieo)

                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        ' The two extra rows appear only when TasetuTiku is 2. In the variant both cursor moves
        ' around their rules are 1.25, instead of 1 and 1.5, so the row pitch stays 2.5.
        If SharedState.TasetuTiku = 2 Then
            If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
                _currentY = _currentY + 1.25

                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 175
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
                _currentY = _currentY + 1.25

                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 87.5
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Else
                _currentY = _currentY + 2.5
                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 175
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            End If
            If _cachedFeedSetting = 1 Then
                _currentY = _currentY + 1.25
            Else
                _currentY = _currentY + 2.5
            End If
            'ラベル33 No1連結部移動量を取得
            _currentText = Messages.ivy
            ' This label is measured with a 5000 width limit and drawn with the stock black brush
            ' instead of textBrush. The stock brush is not among the objects disposed at the end.
            textSize = g.MeasureString(_currentText, printFont, 5000, fmt)
            If _cachedFeedSetting = 1 Then
                'パース表示の時
                x = SharedState.PLeft + (3 * _detailState / 2)

            Else
                x = SharedState.PLeft + (3 * _detailState)

            End If
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, System.Drawing.Brushes.Black, x, y)
            '描画
            If SharedState.KenkokuSetugoCount <> 0 Then
                For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                    rowKind = SharedState.KenkokuSetugo1(i, 15)
                    If rowKind = Messages.isr Then
                        '入力名称を生成
                        _currentText = Messages.isd & Format(SharedState.KenkokuSetugo1(i, 21), Messages.ieo)

                        ' Column 21 is printed with Messages.isd in front, and the prefix counts
                        ' toward the ten characters.
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                        If _cachedFeedSetting = 1 Then
                            'パース表示の時
                            x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                        Else
                            x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                        End If
                        y = _currentY - textSize.Height / 2
                        g.DrawString(_currentText, printFont, textBrush, x, y)
                        '描画
                    End If
                Next
            End If
            ' Rule between the two extra rows. It uses the same 1.25 step in the variant as the
            ' rule above the first extra row.
            If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
                _currentY = _currentY + 1.25

                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 175
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
                _currentY = _currentY + 1.25

                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 87.5
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Else
                _currentY = _currentY + 2.5
                '開始地点座標
                pts(1) = SharedState.PLeft
                pts(2) = _currentY
                pts(3) = SharedState.PLeft + 175
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            End If
            If _cachedFeedSetting = 1 Then
                _currentY = _currentY + 1.25
            Else
                _currentY = _currentY + 2.5
            End If
            'ラベル34 No1連結部移動量を取得
            _currentText = Messages.ivz
            ' Second extra row: the Messages.ivz label, then column 22 for each entry with no
            ' prefix.
            textSize = g.MeasureString(_currentText, printFont, 5000, fmt)
            If _cachedFeedSetting = 1 Then
                'パース表示の時
                x = SharedState.PLeft + (3 * _detailState / 2)

            Else
                x = SharedState.PLeft + (3 * _detailState)

            End If
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, System.Drawing.Brushes.Black, x, y)
            '描画
            If SharedState.KenkokuSetugoCount <> 0 Then
                For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                    rowKind = SharedState.KenkokuSetugo1(i, 15)
                    If rowKind = Messages.isr Then
                        '入力名称を生成
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 22), Messages.ieo)

                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                        If _cachedFeedSetting = 1 Then
                            'パース表示の時
                            x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                        Else
                            x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                        End If
                        y = _currentY - textSize.Height / 2
                        g.DrawString(_currentText, printFont, textBrush, x, y)
                        '描画
                    End If
                Next
            End If
        End If
        ' This rule closes whichever row came last, either the column 11 row or the second extra
        ' row. It is also the top rule of the row that the Check接合 box filters.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル20 明細区切り線を取得
        _currentText = Messages.iwa
        ' Row labelled Messages.iwa. Its cells show column 12 formatted with Messages.idb,
        ' followed by Messages.imu.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    ' With Check接合 unchecked, every entry gets a value. When it is checked, only
                    ' entries whose column 28 or 29 equals 1 are printed, and the rest of the
                    ' cells stay blank.
                    If Check接合.Checked = False Or (Check接合.Checked = True And (SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1)) Then
                        '入力名称を生成
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 12), Messages.idb) & Messages.imu

                        _currentText = Space(10 - Len(_currentText)) & _currentText

                        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                        If _cachedFeedSetting = 1 Then
                            'パース表示の時
                            x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                        Else
                            x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                        End If
                        y = _currentY - textSize.Height / 2
                        ' The last character is cut off only after x has been computed.
                        ' Right-alignment therefore uses the width of the full string, while the
                        ' drawn text omits its final character, so the visible text ends short of
                        ' the usual right edge.
                        _currentText = VB.Left(_currentText, Len(_currentText) - 1)
                        g.DrawString(_currentText, printFont, textBrush, x, y)
                        '描画
                    Else
                        _currentText = ""
                    End If
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル21 番号を取得
        If SharedState.KanaKanriCHK = True Then
            ' SharedState.KanaKanriCHK picks which of two labels heads this row.
            _currentText = Messages.iwb
        Else
            _currentText = Messages.iwc
        End If
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)

        Else
            x = SharedState.PLeft + (3 * _detailState)

        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then

                    ' With Check接合 checked, the cell shows a status from columns 28 and 29, tested
                    ' in order: both 0 gives Messages.isc, either 1 gives column 13, either 2
                    ' gives Messages.irz, either 3 gives Messages.isa, and anything else gives
                    ' Messages.isb. For example, 28 = 2 and 29 = 1 prints column 13, because the
                    ' test for 1 comes first. Unchecked, column 13 is printed directly.
                    If Check接合.Checked = True Then
                        If SharedState.KenkokuSetugo1(i, 28) = 0 And SharedState.KenkokuSetugo1(i, 29) = 0 Then
                            _currentText = Messages.isc

                        ElseIf SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1 Then
                            _currentText = SharedState.KenkokuSetugo1(i, 13)
                        ElseIf SharedState.KenkokuSetugo1(i, 28) = 2 Or SharedState.KenkokuSetugo1(i, 29) = 2 Then
                            _currentText = Messages.irz
                        ElseIf SharedState.KenkokuSetugo1(i, 28) = 3 Or SharedState.KenkokuSetugo1(i, 29) = 3 Then
                            _currentText = Messages.isa
                        Else
                            _currentText = Messages.isb
                        End If
                    Else
                        _currentText = SharedState.KenkokuSetugo1(i, 13)
                    End If
                    ' Status strings and column 13 text go through the same padding, so any of
                    ' them longer than ten characters makes Space fail.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        Else
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        'ラベル22 連を取得
        _currentText = Messages.iuk
        ' Last row: the Messages.iuk label, with column 14 printed as text and right-aligned.
        textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
        If _cachedFeedSetting = 1 Then
            'パース表示の時
            x = SharedState.PLeft + (3 * _detailState / 2)
        Else
            x = SharedState.PLeft + (3 * _detailState)
        End If
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, textBrush, x, y)
        '描画
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = 1 + _orientation To SharedState.KenkokuSetugoCount
                rowKind = SharedState.KenkokuSetugo1(i, 15)
                If rowKind = Messages.isr Then
                    '入力名称を生成
                    _currentText = SharedState.KenkokuSetugo1(i, 14)

                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                    If _cachedFeedSetting = 1 Then
                        'パース表示の時
                        x = (SharedState.PLeft + (22 * _detailState / 2)) + (((i - _orientation) * 15) * _detailState / 2) - textSize.Width
                    Else
                        x = (SharedState.PLeft + (22 * _detailState)) + (((i - _orientation) * 15) * _detailState) - textSize.Width
                    End If
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, textBrush, x, y)
                    '描画
                End If
            Next
        End If
        ' Draws the bottom rule, then every vertical rule from _startY down to the final cursor.
        ' These are the right edge at 175 (87.5 in the narrow variant), the label divider at PLeft
        ' + 12.5d in the variant or PLeft + 25d at full scale, and column dividers every 15d (7.5d
        ' in the variant).
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            pts(1) = SharedState.PLeft + 175
            pts(2) = _startY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            pts(1) = SharedState.PLeft + (25 * _detailState / 2)
            pts(2) = _startY
            pts(3) = SharedState.PLeft + (25 * _detailState / 2)
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))

            ' The number of dividers comes from _footerState, not from the number of entries
            ' printed. For example, at full scale with PLeft 15, d = 1 and _footerState 3,
            ' dividers fall at 55, 70 and 85 after the label divider at 40.
            For i = 1 To _footerState
                pts(1) = SharedState.PLeft + (25 * _detailState / 2) + ((i * 15) * _detailState / 2)
                pts(2) = _startY
                pts(3) = SharedState.PLeft + (25 * _detailState / 2) + ((i * 15) * _detailState / 2)
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Next
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            ' In the narrow variant the right edge sits at 87.5, matching the half-width
            ' horizontal rules. Column dividers at a pitch of 7.5d beyond that point are still
            ' drawn.
            pts(1) = SharedState.PLeft + 87.5
            pts(2) = _startY
            pts(3) = SharedState.PLeft + 87.5
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))


            pts(1) = SharedState.PLeft + (25 * _detailState / 2)
            pts(2) = _startY
            pts(3) = SharedState.PLeft + (25 * _detailState / 2)
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))

            For i = 1 To _footerState
                pts(1) = SharedState.PLeft + (25 * _detailState / 2) + ((i * 15) * _detailState / 2)
                pts(2) = _startY
                pts(3) = SharedState.PLeft + (25 * _detailState / 2) + ((i * 15) * _detailState / 2)
                pts(4) = _currentY
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Next
        Else

            ' At full scale the cursor moves 2.5 to the bottom rule. The right edge is always at
            ' 175, whatever the number of entries.
            _currentY = _currentY + 2.5
            '開始地点座標
            pts(1) = SharedState.PLeft
            pts(2) = _currentY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            pts(1) = SharedState.PLeft + 175
            pts(2) = _startY
            pts(3) = SharedState.PLeft + 175
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))

            pts(1) = SharedState.PLeft + (25 * _detailState)
            pts(2) = _startY
            pts(3) = SharedState.PLeft + (25 * _detailState)
            pts(4) = _currentY
            g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))

            For i = 1 To _footerState
                ' Full-scale divider coordinates are truncated with Int, while the label divider
                ' and the text positions are not. For example, PLeft 15, d = 1.1 and i = 2 give 15
                ' + 27.5 + 33 = 75.5, and the divider is drawn at 75.
                pts(1) = Int(SharedState.PLeft + (25 * _detailState) + ((i * 15) * _detailState))
                pts(2) = Int(_startY)
                pts(3) = Int(SharedState.PLeft + (25 * _detailState) + ((i * 15) * _detailState))
                pts(4) = Int(_currentY)
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Next
        End If
        '終わりの描画
        '開始地点座標
        pts(1) = SharedState.PLeft
        ' Left edge of the table, drawn in every variant from _startY to the final cursor.
        pts(2) = _startY
        pts(3) = SharedState.PLeft
        pts(4) = _currentY
        g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))

        ' When KenkokuTakaChk1 is set and 構造Ｎ値(1) is not 1, a note is printed below the table at a
        ' fixed inset of 3. The note is Messages.iwd, then the value formatted with Messages.ieo,
        ' then Messages.iwe. It is centred 3 below the cursor, and the cursor then moves down 2.
        If SharedState.KenkokuTakaChk1 = False Then

        Else
            If SharedState.構造Ｎ値(1) <> 1 Then

                _currentText = Messages.iwd & Format(SharedState.構造Ｎ値(1), Messages.ieo) & Messages.iwe
                textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
                x = SharedState.PLeft + 3

                y = _currentY + 3 - textSize.Height / 2
                g.DrawString(_currentText, printFont, textBrush, x, y)
                _currentY = _currentY + 2
            End If
        End If
        ' With Check接合 checked, the cursor moves down 1.5 (2.5 at full scale) and the Messages.isq
        ' note is drawn at a fixed inset of 3. _currentY is left at that note's midline on return.
        If Check接合.Checked = True Then
            If _cachedFeedSetting = 1 Then
                _currentY = _currentY + 1.5
            Else
                _currentY = _currentY + 2.5
            End If
            _currentText = Messages.isq
            textSize = g.MeasureString(_currentText, printFont, 3000, fmt)
            x = SharedState.PLeft + 3

            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, textBrush, x, y)

        End If
        ' Disposes the font, brush, pen and format created in this method. The stock brush used
        ' for the extra-row labels is not disposed here.
        printFont.Dispose()
        textBrush.Dispose()
        linePen.Dispose()
        fmt.Dispose()
    End Sub
End Class
End Namespace
