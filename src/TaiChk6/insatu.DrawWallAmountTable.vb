' Prints a wall-amount check table onto a Graphics surface measured in millimetres. It draws a
' title band, a two-line column header, then one block of rows for the X values and one for the Y
' values. All geometry is fixed offsets from SharedState.PLeft and SharedState.PTop, and the cell
' contents come from SharedState arrays and the Messages text accessors. The form fields
' _currentY, _startY and _bottomOffset hold the vertical cursor and the frame anchors between
' steps, so each part is placed by how far the earlier parts moved _currentY. Row counts depend on
' SharedState.Kaidate and on two check boxes on the maincad form, and any runtime error diverts to
' a handler that stamps a large silver message instead.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws downward from SharedState.PTop and finishes with _currentY 10 mm below the table's
    ''' bottom border; _currentText is overwritten by every cell. The column centres used below are
    ''' midpoints between the vertical dividers drawn at the end: 7.5 lies in 0–15, 22.5 in 15–30,
    ''' 42.5 in 30–55, 67.5 in 55–80, 92.5 in 80–105, 117.5 in 105–130, 142.5 in 130–155, and 167.5
    ''' in the last column from 155.
    ''' </summary>
    Private Sub DrawWallAmountTable(ByVal insatusyori As Graphics)
        '---------------------------------------------------------------------------
        '   表の印刷    いわゆるプリントスクリーン方式の印刷
        '---------------------------------------------------------------------------
        Dim myPen As Pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))  '黒い鉛筆
        Dim myBrush As SolidBrush                                                         '黒い絵筆
        Dim mySize As Single
        Dim myFont As Font                                                                'フォント
        myBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        mySize = 9
        ' Starts at 9 pt; each title branch swaps in a larger size and the body restores 9 pt,
        ' disposing the previous Font each time before replacing it.
        myFont = New Font(SharedState.InsatuFont, mySize, FontStyle.Regular)
        Dim W As Single
        Dim H As Single
        ' One default StringFormat is reused for every measurement and is disposed on both exit
        ' paths.
        Dim drawFormat As New StringFormat()
        ' Only elements 1 to 4 are filled, holding the left, top, width and height of the grey
        ' title band.
        Dim myPoints(4) As Single
        '

        On Error GoTo L0
        ' From here every coordinate, font placement and pen width is in millimetres. Any runtime
        ' error after the On Error statement jumps to L0, and whatever was already drawn stays on
        ' the page.
        insatusyori.PageUnit = GraphicsUnit.Millimeter

        '   表枠の印刷
        If SharedState.HokokusyoBango = 2 Then
            ' Report number 2 gets a plain title: a 0.3 mm rule above and below a 10 mm band, 12
            ' pt text left-aligned 5 mm in from PLeft, and no side borders.
            myPen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            mySize = 12
            myFont.Dispose()
            myFont = New Font(SharedState.InsatuFont, mySize, FontStyle.Regular)
            _currentText = Messages.jmc()
            Dim Tsize As SizeF
            Tsize = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 5
            ' Centres the text vertically in the 10 mm band. For example, a 4.2 mm tall string
            ' with PTop 20 gets H = 20 + 5 - 2.1 = 22.9.
            H = _currentY + 5 - Tsize.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
            _currentY = _currentY + 10
            insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            ' Any other report number gets a boxed title: grey fill, 16 pt text centred
            ' horizontally, and a full rectangle outline.
            myPen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            myBrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            myPoints(1) = SharedState.PLeft
            myPoints(2) = _currentY
            myPoints(3) = 180
            myPoints(4) = 10
            ' The band is filled before the rules and text are drawn, so they paint over the grey
            ' instead of being covered by it.
            insatusyori.FillRectangle(myBrush, myPoints(1), myPoints(2), myPoints(3), myPoints(4))

            insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            mySize = 16
            myFont.Dispose()
            myFont = New Font(SharedState.InsatuFont, mySize, FontStyle.Regular)
            _currentText = Messages.jmd()
            Dim Tsize As SizeF
            Tsize = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            ' Centres the title in the 180 mm width; a 60 mm wide title starts at PLeft + 60.
            W = SharedState.PLeft + ((180 - Tsize.Width) / 2)
            H = _currentY + 5 - Tsize.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
            _currentY = _currentY + 10
            insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The side borders run from _startY, the band top, to the band bottom, which closes
            ' the rectangle.
            insatusyori.DrawLine(myPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            insatusyori.DrawLine(myPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If


        '  枠内の文字列

        mySize = 9
        ' Body text is 9 pt throughout, including the header and all value cells.
        myFont.Dispose()
        myFont = New Font(SharedState.InsatuFont, mySize, FontStyle.Regular)
        myPen.Width = 0.3
        ' Leaves a 5 mm gap under the title. _startY is reset here so the table's outer frame
        ' starts at this rule and not at the title.
        _currentY = _currentY + 5
        _startY = _currentY
        ' Body rules are 181 mm long while the title band is 180 mm, so the table's right edge
        ' sits 1 mm beyond the title's.
        insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.jfc()
        Dim Tsize1 As SizeF
        Tsize1 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        ' The caption row is centred at 90 mm, near the middle of the table. It spans every column
        ' because the vertical dividers only start below it.
        W = SharedState.PLeft + 90 - Tsize1.Width / 2
        H = _currentY - Tsize1.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        _currentY = _currentY + 3.5
        ' _bottomOffset records the rule under the caption; the closing code starts every internal
        ' vertical divider at this Y.
        _bottomOffset = _currentY
        insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)
        ' Rows are 7 mm tall. The cursor moves 3.5 mm to a row's centre line, text is centred on
        ' that line, and another 3.5 mm reaches the next rule.
        _currentY = _currentY + 3.5
        '
        _currentText = Messages.jfd()
        Dim Tsize2 As SizeF
        Tsize2 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 7.5 - Tsize2.Width / 2
        H = _currentY - Tsize2.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '
        _currentText = Messages.iqj()
        Dim Tsize3 As SizeF
        Tsize3 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 22.5 - Tsize3.Width / 2
        H = _currentY - Tsize3.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '

        _currentText = Messages.hyg()
        Dim Tsize4 As SizeF
        Tsize4 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 42.5 - Tsize4.Width / 2
        H = _currentY - Tsize4.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        _currentText = Messages.jfe()
        Dim Tsize5 As SizeF
        Tsize5 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 67.5 - Tsize5.Width / 2
        H = _currentY - Tsize5.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        _currentText = Messages.jff()
        Dim Tsize6 As SizeF
        Tsize6 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        ' The same jff text heads both the 92.5 and 117.5 columns on the first line; the second
        ' line puts jfk and jfl beneath them.
        W = SharedState.PLeft + 92.5 - Tsize6.Width / 2
        H = _currentY - Tsize6.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        _currentText = Messages.jff()
        Dim Tsize7 As SizeF
        Tsize7 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 117.5 - Tsize7.Width / 2
        H = _currentY - Tsize7.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        _currentText = Messages.jfg()
        Dim Tsize8 As SizeF
        Tsize8 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 142.5 - Tsize8.Width / 2
        H = _currentY - Tsize8.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        _currentText = Messages.jfh()
        Dim Tsize9 As SizeF
        Tsize9 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 167.5 - Tsize9.Width / 2
        H = _currentY - Tsize9.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        ' Second header line, 4.5 mm below the first. With the 3.5 mm margins, the header band is
        ' 3.5 + 4.5 + 3.5 = 11.5 mm tall.
        _currentY = _currentY + 4.5
        _currentText = Messages.jfi()
        Dim Tsize10 As SizeF
        Tsize10 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 42.5 - Tsize10.Width / 2
        H = _currentY - Tsize10.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '
        _currentText = Messages.jfj()
        Dim Tsize11 As SizeF
        Tsize11 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 67.5 - Tsize11.Width / 2
        H = _currentY - Tsize11.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '
        _currentText = Messages.jfk()
        Dim Tsize12 As SizeF
        Tsize12 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 92.5 - Tsize12.Width / 2
        H = _currentY - Tsize12.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '
        _currentText = Messages.jfl()
        Dim Tsize13 As SizeF
        Tsize13 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 117.5 - Tsize13.Width / 2
        H = _currentY - Tsize13.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        '
        _currentText = Messages.jme()
        Dim Tsize14 As SizeF
        Tsize14 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 142.5 - Tsize14.Width / 2
        H = _currentY - Tsize14.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        _currentText = Messages.jex()
        Dim Tsize15 As SizeF
        Tsize15 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 167.5 - Tsize15.Width / 2
        H = _currentY - Tsize15.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

        ' Interior rules are 0.1 mm, thinner than the 0.3 mm outer frame. This full-width rule
        ' closes the header band.
        myPen.Width = 0.1
        _currentY = _currentY + 3.5
        insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)
        _currentY = _currentY + 3.5
        ' X block: the hzq label sits in the first column at 7.5 mm. The divider at 15 mm
        ' separates it from the row cells, which all start from the 22.5 column.
        _currentText = Messages.hzq()
        Dim Tsize21 As SizeF
        Tsize21 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 7.5 - Tsize21.Width / 2
        H = _currentY - Tsize21.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '  壁基準寸法
        '

        If SharedState.Kaidate = 0 Then
            '旧階数が１なら表示しない。
        Else
            ' Kaidate 1 skips this index-3 row, so the block holds only the index-2 and index-1
            ' rows. Any other nonzero value draws all three rows. With Kaidate 0 the enclosing
            ' branch is skipped and only the index-1 row follows.
            If SharedState.Kaidate = 1 Then
                '旧階数が２なら表示しない。
            Else


                '    往復方向の表示

                _currentText = Messages.hqc()
                Dim Tsize22 As SizeF
                Tsize22 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 22.5 - Tsize22.Width / 2
                H = _currentY - Tsize22.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '所要壁量

                ' The required value for index 3 is formatted with the ieo pattern and left-padded
                ' with spaces to 10 characters. Strings of 10 or more characters pass through
                ' unchanged.
                _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                Dim Tsize23 As SizeF
                Tsize23 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                ' Right-aligns the cell by fixing the text's right edge at 47.5 mm. A 12 mm wide
                ' string starts at PLeft + 35.5, ending 7.5 mm short of the divider at 55.
                W = SharedState.PLeft + 47.5 - Tsize23.Width
                H = _currentY - Tsize23.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '所要壁量の値

                ' SumKabeRyoX is assigned to the string with no format pattern, then padded the
                ' same way and right-aligned at 72.5 mm, 7.5 mm left of the divider at 80.
                _currentText = SharedState.SumKabeRyoX(3)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                Dim Tsize24 As SizeF
                Tsize24 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 72.5 - Tsize24.Width
                H = _currentY - Tsize24.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '存在壁量の値

                ' From here the GoseiTeigenX(3, k) values for k = 0 to 3 are centred in the
                ' columns at 92.5, 117.5, 142.5 and 167.5. k = 0 and 3 use the ihk pattern, k = 2
                ' uses ieo, and k = 1 has no pattern.
                _currentText = Format(SharedState.GoseiTeigenX(3, 0), Messages.ihk)
                Dim Tsize25 As SizeF
                Tsize25 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 92.5 - Tsize25.Width / 2
                H = _currentY - Tsize25.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '耐力壁量の要素の値

                ' Prefixes by length: one character gets jfm, two get jfn, three get ilp. The
                ' checks run one after another on the updated text, so a prefixed string is tested
                ' again by the later checks. Four or more characters, or an empty string, get no
                ' prefix.
                _currentText = SharedState.GoseiTeigenX(3, 1)
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                Dim Tsize26 As SizeF
                Tsize26 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 117.5 - Tsize26.Width / 2
                H = _currentY - Tsize26.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値

                _currentText = Format(SharedState.GoseiTeigenX(3, 2), Messages.ieo)
                Dim Tsize27 As SizeF
                Tsize27 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 142.5 - Tsize27.Width / 2
                H = _currentY - Tsize27.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '係数を掛けた後の値の要素の値

                _currentText = Format(SharedState.GoseiTeigenX(3, 3), Messages.ihk)
                Dim Tsize28 As SizeF
                Tsize28 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 167.5 - Tsize28.Width / 2
                H = _currentY - Tsize28.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '第1項の値
                myPen.Width = 0.1
                _currentY = _currentY + 3.5
                ' Rules between rows inside a block start at 15 mm, so the first column, which
                ' holds the block label, stays undivided.
                insatusyori.DrawLine(myPen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 181, _currentY)  '横罫線
                _currentY = _currentY + 3.5
            End If

            ' The index-2 row is drawn whenever Kaidate is nonzero, whether or not the index-3 row
            ' above it was drawn.
            _currentText = Messages.hqa()   '(往)
            Dim Tsize30 As SizeF
            Tsize30 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 22.5 - Tsize30.Width / 2
            H = _currentY - Tsize30.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize31 As SizeF
            Tsize31 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            ' Same padding and 47.5 mm right alignment as the index-3 row, so the digits of both
            ' rows line up on the same right edge.
            W = SharedState.PLeft + 47.5 - Tsize31.Width
            H = _currentY - Tsize31.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = SharedState.SumKabeRyoX(2)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize32 As SizeF
            Tsize32 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 72.5 - Tsize32.Width
            H = _currentY - Tsize32.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.GoseiTeigenX(2, 0), Messages.ihk)
            Dim Tsize33 As SizeF
            Tsize33 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 92.5 - Tsize33.Width / 2
            H = _currentY - Tsize33.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '耐力壁量の要素の値


            ' When Check非木造割増2 is ticked, the index-2 row leaves the 117.5 and 142.5 cells blank;
            ' its 92.5 and 167.5 cells are still drawn.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = SharedState.GoseiTeigenX(2, 1)
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                Dim Tsize34 As SizeF
                Tsize34 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 117.5 - Tsize34.Width / 2
                H = _currentY - Tsize34.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値


                _currentText = Format(SharedState.GoseiTeigenX(2, 2), Messages.ieo)
                Dim Tsize35 As SizeF
                Tsize35 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 142.5 - Tsize35.Width / 2
                H = _currentY - Tsize35.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数で割った後の値の要素の値

            End If

            _currentText = Format(SharedState.GoseiTeigenX(2, 3), Messages.ihk)
            Dim Tsize36 As SizeF
            Tsize36 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 167.5 - Tsize36.Width / 2
            H = _currentY - Tsize36.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '第1項の値

            ' Closes the index-2 row with the same partial-width rule, leaving the cursor at the
            ' centre line of the index-1 row.
            myPen.Width = 0.1
            _currentY = _currentY + 3.5
            insatusyori.DrawLine(myPen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 181, _currentY)  '横罫線
            _currentY = _currentY + 3.5
        End If

        '     直交方向01
        _currentText = Messages.hpy()
        ' The index-1 row label is drawn for every Kaidate value, so each block has at least this
        ' one row.
        Dim Tsize37 As SizeF
        Tsize37 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 22.5 - Tsize37.Width / 2
        H = _currentY - Tsize37.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        ' When Check非木造割増1 is ticked, the index-1 row shows only its label and all value cells
        ' stay empty.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize38 As SizeF
            Tsize38 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 47.5 - Tsize38.Width
            H = _currentY - Tsize38.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = SharedState.SumKabeRyoX(1)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize39 As SizeF
            Tsize39 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 72.5 - Tsize39.Width
            H = _currentY - Tsize39.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.GoseiTeigenX(1, 0), Messages.ihk)
            Dim Tsize40 As SizeF
            Tsize40 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 92.5 - Tsize40.Width / 2
            H = _currentY - Tsize40.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            ' Uses the same length-based prefixing as above, for the index-1 coefficient cell.
            _currentText = SharedState.GoseiTeigenX(1, 1)
            If Len(_currentText) = 1 Then
                _currentText = Messages.jfm & _currentText
            End If
            If Len(_currentText) = 2 Then
                _currentText = Messages.jfn & _currentText
            End If
            If Len(_currentText) = 3 Then
                _currentText = Messages.ilp & _currentText
            End If
            Dim Tsize41 As SizeF
            Tsize41 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 117.5 - Tsize41.Width / 2
            H = _currentY - Tsize41.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値


            _currentText = Format(SharedState.GoseiTeigenX(1, 2), Messages.ieo)
            Dim Tsize42 As SizeF
            Tsize42 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 142.5 - Tsize42.Width / 2
            H = _currentY - Tsize42.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.GoseiTeigenX(1, 3), Messages.ihk)
            Dim Tsize43 As SizeF
            Tsize43 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 167.5 - Tsize43.Width / 2
            H = _currentY - Tsize43.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
        End If


        ' A full-width rule ends the X block; the Y block below repeats the same row layout.
        myPen.Width = 0.1
        _currentY = _currentY + 3.5
        insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)
        _currentY = _currentY + 3.5

        '　　往復方向２
        _currentText = Messages.hzo()
        ' Y block: same structure as the X block, with the hzo label and with SumKabeRyoY and
        ' GoseiTeigenY in place of the X arrays. The HituyoTairyoku values are shared by both
        ' blocks.
        Dim Tsize51 As SizeF
        Tsize51 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 7.5 - Tsize51.Width / 2
        H = _currentY - Tsize51.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  ' 壁重心間寸法


        If SharedState.Kaidate = 0 Then
            '旧階数が１なら表示しない。
        Else
            ' Uses the same split on Kaidate as the X block, so both blocks always have the same
            ' number of rows.
            If SharedState.Kaidate = 1 Then
                '旧階数が２なら表示しない。
            Else


                '    往復方向の表示

                _currentText = Messages.hqc()
                Dim Tsize52 As SizeF
                Tsize52 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 22.5 - Tsize52.Width / 2
                H = _currentY - Tsize52.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '所要壁量

                ' HituyoTairyoku(3) is the same value printed in the X block's index-3 row.
                _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                Dim Tsize53 As SizeF
                Tsize53 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 47.5 - Tsize53.Width
                H = _currentY - Tsize53.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '所要壁量の値

                ' The existing-amount cell uses the Y array, unformatted, then padded and
                ' right-aligned at 72.5 mm like its X counterpart.
                _currentText = SharedState.SumKabeRyoY(3)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                Dim Tsize54 As SizeF
                Tsize54 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 72.5 - Tsize54.Width
                H = _currentY - Tsize54.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '存在壁量の値

                _currentText = Format(SharedState.GoseiTeigenY(3, 0), Messages.ihk)
                Dim Tsize55 As SizeF
                Tsize55 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 92.5 - Tsize55.Width / 2
                H = _currentY - Tsize55.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '耐力壁量の要素の値

                _currentText = SharedState.GoseiTeigenY(3, 1)
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                Dim Tsize56 As SizeF
                Tsize56 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 117.5 - Tsize56.Width / 2
                H = _currentY - Tsize56.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値


                _currentText = Format(SharedState.GoseiTeigenY(3, 2), Messages.ieo)
                Dim Tsize57 As SizeF
                Tsize57 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 142.5 - Tsize57.Width / 2
                H = _currentY - Tsize57.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)   '係数を掛けた後の値の要素の値

                _currentText = Format(SharedState.GoseiTeigenY(3, 3), Messages.ihk)
                Dim Tsize58 As SizeF
                Tsize58 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 167.5 - Tsize58.Width / 2
                H = _currentY - Tsize58.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '第1項の値

                myPen.Width = 0.1
                _currentY = _currentY + 3.5
                insatusyori.DrawLine(myPen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 181, _currentY)  '横罫線
                _currentY = _currentY + 3.5
            End If

            '　　 壁量計算　（往）
            _currentText = Messages.hqa()
            Dim Tsize60 As SizeF
            Tsize60 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 22.5 - Tsize60.Width / 2
            H = _currentY - Tsize60.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize61 As SizeF
            Tsize61 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 47.5 - Tsize61.Width
            H = _currentY - Tsize61.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = SharedState.SumKabeRyoY(2)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize62 As SizeF
            Tsize62 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 72.5 - Tsize62.Width
            H = _currentY - Tsize62.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.GoseiTeigenY(2, 0), Messages.ihk)
            Dim Tsize63 As SizeF
            Tsize63 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 92.5 - Tsize63.Width / 2
            H = _currentY - Tsize63.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H) '耐力壁量の要素の値


            ' This is the same check box as in the X block, so ticking it blanks the coefficient
            ' cells in both index-2 rows.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = SharedState.GoseiTeigenY(2, 1)
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                Dim Tsize64 As SizeF
                Tsize64 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 117.5 - Tsize64.Width / 2
                H = _currentY - Tsize64.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値


                _currentText = Format(SharedState.GoseiTeigenY(2, 2), Messages.ieo)
                Dim Tsize65 As SizeF
                Tsize65 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
                W = SharedState.PLeft + 142.5 - Tsize65.Width / 2
                H = _currentY - Tsize65.Height / 2
                insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数で割った後の値の要素の値
            End If

            _currentText = Format(SharedState.GoseiTeigenY(2, 3), Messages.ihk)
            Dim Tsize66 As SizeF
            Tsize66 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 167.5 - Tsize66.Width / 2
            H = _currentY - Tsize66.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '第1項の値

            myPen.Width = 0.1
            _currentY = _currentY + 3.5
            insatusyori.DrawLine(myPen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 181, _currentY)  '横罫線
            _currentY = _currentY + 3.5
        End If

        '     直交方向02
        _currentText = Messages.hpy()
        Dim Tsize67 As SizeF
        Tsize67 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        W = SharedState.PLeft + 22.5 - Tsize67.Width / 2
        H = _currentY - Tsize67.Height / 2
        insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  ' 直交方向２
        ' Check非木造割増1 likewise empties the value cells of both index-1 rows.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize68 As SizeF
            Tsize68 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 47.5 - Tsize68.Width
            H = _currentY - Tsize68.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = SharedState.SumKabeRyoY(1)
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            Dim Tsize69 As SizeF
            Tsize69 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 72.5 - Tsize69.Width
            H = _currentY - Tsize69.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = Format(SharedState.GoseiTeigenY(1, 0), Messages.ihk)
            Dim Tsize70 As SizeF
            Tsize70 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 92.5 - Tsize70.Width / 2
            H = _currentY - Tsize70.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)

            _currentText = SharedState.GoseiTeigenY(1, 1)
            If Len(_currentText) = 1 Then
                _currentText = Messages.jfm & _currentText
            End If
            If Len(_currentText) = 2 Then
                _currentText = Messages.jfn & _currentText
            End If
            If Len(_currentText) = 3 Then
                _currentText = Messages.ilp & _currentText
            End If
            Dim Tsize71 As SizeF
            Tsize71 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 117.5 - Tsize71.Width / 2
            H = _currentY - Tsize71.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)  '調整係数の要素の値


            _currentText = Format(SharedState.GoseiTeigenY(1, 2), Messages.ieo)
            Dim Tsize72 As SizeF
            Tsize72 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 142.5 - Tsize72.Width / 2
            H = _currentY - Tsize72.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)


            _currentText = Format(SharedState.GoseiTeigenY(1, 3), Messages.ihk)
            Dim Tsize73 As SizeF
            Tsize73 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
            W = SharedState.PLeft + 167.5 - Tsize73.Width / 2
            H = _currentY - Tsize73.Height / 2
            insatusyori.DrawString(_currentText, myFont, System.Drawing.Brushes.Black, W, H)
            '
        End If

        ' The last row gets no interior rule. This step reaches its bottom edge, where the 0.3 mm
        ' bottom border is drawn instead.
        _currentY = _currentY + 3.5
        myPen.Width = 0.3
        insatusyori.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)  '横罫線の表示
        ' The outer side borders run from _startY, the rule above the caption, down to the bottom
        ' border, using the 181 mm body width.
        insatusyori.DrawLine(myPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)         '
        insatusyori.DrawLine(myPen, SharedState.PLeft + 181, _startY, SharedState.PLeft + 181, _currentY)
        '囲み間付き区切線の表示
        myPen.Width = 0.1
        ' The column dividers start at _bottomOffset so the caption row stays one merged cell.
        ' These seven X positions must stay in step with the cell centres and alignment edges used
        ' above.
        insatusyori.DrawLine(myPen, SharedState.PLeft + 15, _bottomOffset, SharedState.PLeft + 15, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 30, _bottomOffset, SharedState.PLeft + 30, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 55, _bottomOffset, SharedState.PLeft + 55, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 80, _bottomOffset, SharedState.PLeft + 80, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 105, _bottomOffset, SharedState.PLeft + 105, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 130, _bottomOffset, SharedState.PLeft + 130, _currentY)
        insatusyori.DrawLine(myPen, SharedState.PLeft + 155, _bottomOffset, SharedState.PLeft + 155, _currentY)
        ' Leaves a 10 mm gap below the table in _currentY.
        _currentY = _currentY + 10

        'END_______________________________________________________________________
        myFont.Dispose()
        ' The normal exit disposes the pen, brush and format. Exit Sub stops control from falling
        ' into the L0 handler.
        myPen.Dispose()
        myBrush.Dispose()
        drawFormat.Dispose()
        Exit Sub
L0:
        ' Error path: whatever part of the table was already drawn stays, and a 72 pt bold message
        ' from iqx is overlaid in silver.
        mySize = 72
        myFont.Dispose()
        myFont = New Font(Messages.ә(), mySize, FontStyle.Bold)
        _currentText = Messages.iqx()
        Dim Tsize99 As SizeF
        Tsize99 = insatusyori.MeasureString(_currentText, myFont, 5000, drawFormat)
        ' Centres the message at 105 mm, half of 210 mm, measured from the page origin rather than
        ' from PLeft; a 100 mm wide message starts at x = 55. Vertically it is centred 140 mm
        ' below PTop.
        W = (210.0 / 2) - (Tsize99.Width / 2)
        H = SharedState.PTop + 140 - (Tsize99.Height / 2)
        insatusyori.DrawString(_currentText, myFont, Brushes.Silver, W, H)
        myFont.Dispose()
        myPen.Dispose()
        myBrush.Dispose()
        ' Releases the same resources as the normal exit, because the handler ends the Sub without
        ' returning to that code.
        drawFormat.Dispose()
    End Sub
End Class
End Namespace
