' Draws one report page that lists the report's sections: the header lines, a centred title, and
' one row for each section whose check box is ticked. Coordinates are in millimetres from the
' margins SharedState.PLeft and SharedState.PTop, which are recalculated at the start and must be
' set before any position is computed. Each row draws a label at the left and the matching
' _sheetCounts text right-aligned, then moves _currentY down 10 mm. The fields _currentText and
' _currentY are reused as scratch space and keep their last values after the call, and
' _sheetCounts entries 1 to 18 are read in row order.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the page's fixed header and title first, then the section rows in a fixed order from 1
    ''' to 18, so the order of rows on paper always follows the _sheetCounts index order.
    ''' </summary>
    Private Sub DrawRecordedContentsPage(ByVal gr As Graphics)

        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))  '黒ペン作成
        Dim brush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))  '黒ブラシ作成
        Dim W As Single = 600.0
        Dim Fonte As New Font(SharedState.InsatuFont, W, FontStyle.Regular) 'フォントオブジェクト作成
        Dim x As Single     'X座標
        Dim y As Single     'Y座標
        Dim sf As New StringFormat()
        Dim setpaper As Single() = New Single(4) {}
        Dim SizeS As SizeF
        Dim GieYMD As String

        ' From here on, every x/y value and every MeasureString result is in millimetres, so the
        ' constants 40, 150 and 180 below are distances on the paper. Font sizes stay in points,
        ' because the Font(name, size, style) constructor measures in points.
        gr.PageUnit = GraphicsUnit.Millimeter

        ' A left offset of 5 or less moves the margin inward from 20 mm, so an offset of 3 gives
        ' 17 and an offset of -2 gives 22. Any larger offset clamps the margin at 15, so PLeft is
        ' never below 15. The result is stored in SharedState, so it is still set after this
        ' method returns.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset '20 - 値
        Else
            SharedState.PLeft = 15
        End If

        ' The same rule as the left margin, with a base of 15 and a floor of 10: an offset of 4
        ' gives PTop = 11, and an offset of 8 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset '15 - 値
        Else
            SharedState.PTop = 10
        End If


        GieYMD = ""
        ' Mid takes VERSION from its fifth character onward (1-based), so "ABCD1234" contributes
        ' "1234". A VERSION shorter than five characters contributes nothing, and no exception is
        ' raised.
        GieYMD = Messages.ikw & Mid(SharedState.VERSION, 5)
        ' Val reads only a leading number, so a prefix that does not start with digits, or that is
        ' zero, selects the form without the prefix. A prefix such as "3" is placed in front of
        ' the text with a different joining message.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx & GieYMD & SharedState.VERSIONSUB & Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & GieYMD & SharedState.VERSIONSUB & Messages.iky
        End If

        ' The version header uses 8 points. Its face is chosen by comparing InsatuFont with one
        ' message constant, and the normal face is restored afterwards at the same size for the
        ' next header line.
        W = 8.0F
        Fonte.Dispose()
        If SharedState.InsatuFont = Messages.ә Then
            Fonte = New Font(Messages.hqg, W, FontStyle.Regular)
        Else
            Fonte = New Font(Messages.idx, W, FontStyle.Regular)
        End If
        x = SharedState.PLeft
        ' The version header sits 10 mm above the top margin, and the next line sits 3 mm lower.
        ' With PTop = 15 they are drawn at y = 5 and y = 8.
        y = SharedState.PTop - 10
        '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
        gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
        Fonte.Dispose()
        Fonte = New Font(SharedState.InsatuFont, W, FontStyle.Regular) 'フォントオブジェクト作成


        ' Only values 0 to 5 of SindanNaiyoChk replace _currentText. For any other value it still
        ' holds the version header text, and that text is drawn again 3 mm lower.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ilb  '住宅の耐震木造の場合の追加文字
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ilc  '集合の耐震木造の場合の追加文字
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ild  '住宅の耐火造の場合の追加文字
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ile  '集合の耐火造の場合の追加文字
        ElseIf SharedState.SindanNaiyoChk = 4 Then 'H30分離
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ilf  '住宅の耐震木造分離の場合の追加文字
        ElseIf SharedState.SindanNaiyoChk = 5 Then 'H30分離
            _currentText = Messages.ila & SharedState.SyvovanSyosiki(3) & Messages.ilg  '住宅の耐火造分離の場合の追加文字
        End If


        x = SharedState.PLeft
        y = SharedState.PTop - 7
        '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
        gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)

        ' This is the running row position for the section list. The title below is placed from
        ' PTop instead, and a further 20 mm is added before the first row, so the first row is
        ' centred at PTop + 35.
        _currentY = SharedState.PTop + 15
        ''                        ＿＿＿＿      ■（タイトル）
        W = 14
        Fonte.Dispose()
        Fonte = New Font(SharedState.InsatuFont, W, FontStyle.Regular) 'フォントオブジェクト作成
        _currentText = Messages.imt
        ' The wrap width of 1000 mm is far wider than the page, so the title is measured as a
        ' single line.
        SizeS = gr.MeasureString(_currentText, Fonte, 1000, sf)
        ' Centres the title within a 180 mm band that starts at the left margin: a title 60 mm
        ' wide gives x = PLeft + 60. Math.Round rounds halves to even, so 2.5 becomes 2.
        x = SharedState.PLeft + Math.Round((180 - SizeS.Width) / 2, 0)
        ' Centres the title vertically on PTop: a height of 5.6 mm rounds to 3, so y = PTop - 3.
        y = SharedState.PTop - Math.Round(SizeS.Height / 2, 0)
        '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
        gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)


        ' Every section row uses 10-point text. This font is kept until the final Dispose.
        W = 10
        Fonte.Dispose()
        Fonte = New Font(SharedState.InsatuFont, W, FontStyle.Regular) 'フォントオブジェクト作成
        _currentY = _currentY + 20

        ''總評（票）の出力
        If Check総合評価.Checked = True Then    '印刷する場合
            ' Only the height of this one message is used. Every row label is then centred on
            ' _currentY by the same amount, whatever its own length.
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.imv '①	総合評価
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' The count is left-padded with spaces to 10 characters. A value longer than 10
            ' characters makes Space receive a negative count, and Space throws an
            ' ArgumentException for that.
            _currentText = _sheetCounts(1)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            ' Right-aligns the count at PLeft + 150 using its measured width, which includes the
            ' leading pad spaces. A width of 12.4 mm gives x = PLeft + 138.
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Unticked sections skip this step, so the rows close up with no gaps. Even with all
            ' 18 rows, the last row is centred at PTop + 205, which is 220 mm for PTop = 15 and
            ' fits on an A4 page 297 mm tall.
            _currentY = _currentY + 10
        End If


        ''建築概要調査結果の出力
        If (Check建物概要調査.Checked = True And (Check建物概要調査Ａ.Checked = True Or Check建物概要調査Ｂ.Checked = True)) Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.imw
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 2 belongs to this row. Each row reads its own fixed index, so a new row must
            ' use an index that no other row uses.
            _currentText = _sheetCounts(2)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10


        End If
        ''聞取調査結果の出力
        If Check聞取調査.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.imx
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 3. This row is drawn whenever its single check box is ticked.
            _currentText = _sheetCounts(3)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''建物の伝統的構法の老朽度調査結果の出力
        If Check伝統老朽度.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.imy
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 4. It follows the same label-then-count pattern as the rows above, with the
            ' same 40 mm label indent.
            _currentText = _sheetCounts(4)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''平面図の出力
        If Check平面図.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.imz
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 5.
            _currentText = _sheetCounts(5)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''水平構面の調査結果の出力
        If Check水平構面.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.ina
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 6.
            _currentText = _sheetCounts(6)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''建物概要の出力
        If Check建物概要.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inb
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 7.
            _currentText = _sheetCounts(7)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''壁仕様一覧の出力
        If Check壁仕様一覧.Checked = True And (Check壁仕様１.Checked = True Or Check壁仕様２.Checked = True) Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inc
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 8.
            _currentText = _sheetCounts(8)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''床面積の出力
        If Check床面積.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.ind
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 9.
            _currentText = _sheetCounts(9)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10


        End If


        ''耐力要素の出力
        If Check耐力要素.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.ine
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 10.
            _currentText = _sheetCounts(10)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10


        End If

        ''劣化度低減係数の出力
        If Check劣化度低減.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inf
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 11.
            _currentText = _sheetCounts(11)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''必要保有耐力の出力
        If Check必要保有耐力.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)

            ' The label depends on two settings. When TaiShindan is 1, a HokokusyoBango of 2
            ' selects ing and any other value selects inh. Otherwise, a TairyokuKeisan of 1
            ' selects inh and any other value selects ini. The measured height above is taken
            ' before this choice, so the vertical centring does not change with the label.
            If SharedState.TaiShindan = 1 Then
                If SharedState.HokokusyoBango = 2 Then
                    _currentText = Messages.ing
                Else
                    _currentText = Messages.inh '③	必要保有耐力
                End If
            Else
                If SharedState.TairyokuKeisan = 1 Then
                    _currentText = Messages.inh
                Else
                    _currentText = Messages.ini '③	必要保有耐力
                End If
            End If

            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 12.
            _currentText = _sheetCounts(12)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''注意事項の出力
        If Check注意事項.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inj
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 13.
            _currentText = _sheetCounts(13)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ''軸組図Ｘ方向の図面出力
        If Check軸組Ｘ方向.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.ink
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 14.
            _currentText = _sheetCounts(14)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''軸組図Ｙ方向の図面出力
        If Check軸組Ｙ方向.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inl
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 15.
            _currentText = _sheetCounts(15)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''軸組図斜め方向の図面出力
        If Check軸組斜め方向.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inm
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 16.
            _currentText = _sheetCounts(16)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''Ｎ値一覧・金物一覧表の出力
        If CheckＮ値一覧.Checked = True And (Check金物一覧表.Checked = True Or Check平面図金物.Checked = True) Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.inn
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 17.
            _currentText = _sheetCounts(17)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10
        End If

        ''補足説明の出力
        If Check補足説明.Checked = True Then    '印刷する場合
            _currentText = Messages.imu
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            _currentText = Messages.ino
            x = SharedState.PLeft + 40
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            ' Index 18, the last index read by this page.
            _currentText = _sheetCounts(18)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SizeS = gr.MeasureString(_currentText, Fonte, 2000, sf)
            x = SharedState.PLeft + 150 - Math.Round(SizeS.Width, 0)
            y = _currentY - Math.Round(SizeS.Height / 2, 0)
            '-----　フォームサイズ（A4サイズ：210.00 x 297.00ミリ）
            gr.DrawString(_currentText, Fonte, Brushes.Black, x, y)
            _currentY = _currentY + 10

        End If

        ' Releases the final 10-point font. Each earlier font was disposed before being replaced,
        ' so no Font object from this method remains open.
        Fonte.Dispose()
        sf.Dispose()
        brush.Dispose()
        p.Dispose()
    End Sub

End Class
End Namespace
