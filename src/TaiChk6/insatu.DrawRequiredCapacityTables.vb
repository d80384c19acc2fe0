' Prints up to three ruled tables on a page in millimetre units, filling cells from values already
' stored in SharedState, texts and format patterns from Messages, and controls on the maincad
' form. The fields _currentY, _startY, _bottomOffset and _currentText carry the cursor, the top of
' the current table, the top of its inner column rules and the cell text between blocks, so block
' order fixes the layout. Each cell is measured, then centred or right-aligned on a fixed column
' offset. SharedState.Kaidate sets how many rows each group gets, and any runtime error after
' setup ends drawing with a large grey message.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

#Region "壁量明細印刷"
    ''' <summary>
    ''' Draws everything from the title band down to the bottom rule of the last table in one pass
    ''' on gr, and leaves _currentY at that bottom rule when it returns. Vertical placement is
    ''' cumulative: every block adds fixed steps to _currentY, and nothing is placed at an absolute
    ''' height except the title and the error message. Adding, removing or resizing any row
    ''' therefore shifts every later block, including the start of each later table.
    ''' </summary>
    Private Sub DrawRequiredCapacityTables(ByVal gr As System.Drawing.Graphics)
        ' Holds the shaded title rectangle as left, top, width and height in elements 1 to 4,
        ' which is why the array is sized with ReDim p4(4) before the fill call reads it.
        Dim p4 As Single()
        Dim FONT4 As Font
        ' Font size in points handed to each new Font. The page unit set later is millimetres, but
        ' a Font built from a family name and a size measures that size in points, so 9, 12 and 16
        ' keep their usual print sizes whatever the page unit.
        Dim meirin As Single
        Dim myBrush1 As System.Drawing.SolidBrush
        '使う罫線を設定
        Dim pn As System.Drawing.Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' myBrush1 only fills the grey title band; every piece of text is drawn with
        ' Brushes.Black, or with Brushes.Silver in the error path. RGB builds an OLE colour value
        ' and ColorTranslator.FromOle turns it into a Color for the brush and the pen.
        myBrush1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        '使う文字フォントを設定 
        meirin = 9
        ' This font is created before the On Error line, so a failure while constructing it from
        ' SharedState.InsatuFont is not caught by ErrPrintKabeInc and goes straight to the caller.
        ' Each later size change disposes the current font before replacing it, so only one font
        ' handle is held at a time.
        FONT4 = New Font(SharedState.InsatuFont, meirin, FontStyle.Regular)

        ' Width of the tables in millimetres. Rules and side lines run from PLeft to PLeft +
        ' HANIX, except in the first table, whose horizontal rules and right side rule end at
        ' PLeft + HANIX + 1, so that table reaches 1 mm further right than the title band and the
        ' other two tables.
        Const HANIX As Integer = 180
        Dim sngX As Single
        Dim sngY As Single
        ' One default StringFormat serves every MeasureString call. Without MeasureTrailingSpaces
        ' set, trailing blanks are not counted in the width, while the leading blanks added by the
        ' Space padding are, which is what the right-alignment arithmetic relies on.
        Dim stF As New StringFormat()
        ReDim p4(4)

        ' From here on any runtime error, for example Space being given a negative count, jumps to
        ' ErrPrintKabeInc, which stamps a large grey message and returns. Whatever has already
        ' been drawn on gr stays on the page underneath that message.
        On Error GoTo ErrPrintKabeInc
        ' All coordinates, measured string sizes and pen widths below are in millimetres: a pen
        ' width of 0.3 draws a 0.3 mm line, and MeasureString returns widths and heights in
        ' millimetres that can be subtracted directly from the column offsets.
        gr.PageUnit = GraphicsUnit.Millimeter

        ' Holds the size of the most recently measured text. Each cell's sngX and sngY must be
        ' computed after measuring that cell's own text; otherwise the width and height of the
        ' previous cell are used for placement.
        Dim strSize As SizeF
        '壁量計算
        If SharedState.HokokusyoBango = 2 Then

            ' When SharedState.HokokusyoBango is 2 the title is a plain 10 mm band: 12 pt
            ' Messages.jdb text placed 5 mm in from the left edge between two full-width rules,
            ' with no shading and no side rules. Any other value takes the shaded, centred title
            ' branch below.
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            meirin = 12
            FONT4.Dispose()
            FONT4 = New Font(SharedState.InsatuFont, meirin, FontStyle.Regular)
            _currentText = Messages.jdb()
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            sngX = SharedState.PLeft + 5
            ' Centres the text vertically in the 10 mm band: the band midline is _currentY + 5,
            ' and subtracting half the measured height puts the text's middle on it. For a string
            ' 4 mm tall, sngY = band top + 5 - 2 = band top + 3.
            sngY = _currentY + 5 - (strSize.Height / 2)
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' Moves the cursor to the bottom of the band, where the closing rule is drawn; the
            ' shared code after the If then adds another 10 mm gap before the first table begins.
            _currentY = _currentY + 10
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
        Else

            ' Shaded title: the grey rectangle is filled first and the rules and text are drawn
            ' afterwards, so the lines and title stay visible on top of the fill; filling last
            ' would paint over them.
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            '塗るブラシを設定 
            myBrush1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))

            ' Left and top come from the page margin and current cursor; the width 180 equals
            ' HANIX, so the grey fill lines up exactly with the rules drawn from PLeft to PLeft +
            ' HANIX, and the height 10 matches the 10 mm step taken after the title.
            p4(1) = SharedState.PLeft
            p4(2) = _currentY
            p4(3) = 180
            p4(4) = 10

            gr.FillRectangle(myBrush1, p4(1), p4(2), p4(3), p4(4))
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            meirin = 16
            FONT4.Dispose()
            FONT4 = New Font(SharedState.InsatuFont, meirin, FontStyle.Regular)
            ' Title text is chosen by SharedState.TairyokuKeisan: 1 picks Messages.jdc and 11
            ' picks Messages.jfb. For any other value _currentText is not assigned here and keeps
            ' whatever the field held before this call, and that text is then measured and drawn
            ' as the title.
            If SharedState.TairyokuKeisan = 1 Then
                '必要耐震力計算表
                _currentText = Messages.jdc()
            ElseIf SharedState.TairyokuKeisan = 11 Then
                '必要耐震力計算表
                _currentText = Messages.jfb()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = SharedState.PLeft + ((HANIX - strSize.Width) / 2)
            ' Together with sngX = PLeft + (HANIX - width) / 2 on the line above, this centres the
            ' 16 pt title both ways in the band; for example a 60 mm wide title starts at PLeft +
            ' 60 and ends at PLeft + 120.
            sngY = _currentY + 5 - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' Cursor moves to the band's bottom edge, where the closing rule and the bottom ends
            ' of the side rules are placed.
            _currentY = _currentY + 10
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)

            ' Side rules close the shaded band from _startY, its top rule, down to its bottom
            ' rule; only this branch draws them, so the HokokusyoBango = 2 title stays open at
            ' both ends.
            gr.DrawLine(pn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + HANIX, _startY, SharedState.PLeft + HANIX, _currentY)

        End If
        '罫線を書く 
        meirin = 9
        ' From here every table uses 9 pt text. The 10 mm step that follows leaves a gap below the
        ' title, and _startY is moved to the first table's top rule so that its outer side rules,
        ' drawn at the very end of the table, start there.
        FONT4.Dispose()
        FONT4 = New Font(SharedState.InsatuFont, meirin, FontStyle.Regular)
        pn.Width = 0.3
        _currentY = _currentY + 10
        _startY = _currentY
        ' Top rule of the first table, 0.3 mm wide. Its horizontal rules end at PLeft + HANIX + 1
        ' to meet the right side rule drawn at the same offset when the table is closed.
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
        ' Rows follow one pattern: add 3.5 mm, draw text centred on that line, add 3.5 mm, draw a
        ' rule. Each row is therefore 7 mm tall with its text centred in it; the title row of this
        ' table follows the same pattern.
        _currentY = _currentY + 3.5
        _currentText = Messages.jfc()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 90) - (strSize.Width / 2)
        ' With sngX = PLeft + 90 - width / 2, the table title is centred on PLeft + 90, half of
        ' the 180 mm width, whatever its length.
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentY = _currentY + 3.5

        ' _bottomOffset marks the bottom of the title row. The first table's inner column rules
        ' run from here down to the bottom, so they do not cut through the title row, while the
        ' outer side rules start higher, at _startY.
        _bottomOffset = _currentY
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX + 1, _currentY)

        ' Two-line column header. Centres used in this table are 7.5, 22.5, 42.5, 67.5, 92.5,
        ' 117.5, 142.5 and 167.5 mm from PLeft, each the midpoint between neighbouring column
        ' rules (drawn at the end at 15, 30, 55, 80, 105, 130, 155) or the table edges; for
        ' example (30 + 55) / 2 = 42.5.
        _currentY = _currentY + 3.5
        _currentText = Messages.jfd()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 7.5) - (strSize.Width / 2)
        ' Every header cell is centred with x = column centre - width / 2 and y = _currentY -
        ' height / 2, so each header text is centred on its column's midpoint and on the line's
        ' centre, whatever its length.
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.iqj()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.hyg()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 42.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jfe()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 67.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jff()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Messages.jff is drawn a second time, centred on the 117.5 column, so the 92.5 and 117.5
        ' columns share the same first-line heading; the texts on the second header line, jfk and
        ' jfl, are what set them apart.
        _currentText = Messages.jff()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jfg()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jfh()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)


        ' The second header line is 4.5 mm below the first rather than 3.5; with 3.5 mm before the
        ' first line and 3.5 mm after the second, the header row is 3.5 + 4.5 + 3.5 = 11.5 mm
        ' tall.
        _currentY = _currentY + 4.5

        ' The second header line leaves the 7.5, 22.5 and 142.5 columns empty, so those columns
        ' carry only their first-line heading.
        _currentText = Messages.jfi()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 42.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jfj()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 67.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jfk()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jfl()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jex()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)


        ' One Pen serves every line and its width stays at whatever was set last, so each rule
        ' sets pn.Width first; this header bottom rule and the row separators use 0.1 mm, the
        ' outer frame 0.3 mm.
        pn.Width = 0.1
        _currentY = _currentY + 3.5
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX + 1, _currentY)

        ' Body of the first table: one group using the X arrays (SumKabeRyoX, GoseiTeigenX) and a
        ' second using the Y arrays. The group label at 7.5 is drawn once on the centre line of
        ' the group's first row, and rows follow in the order index 3, 2, 1.
        _currentY = _currentY + 3.5
        _currentText = Messages.hzq()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 7.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Row selection by SharedState.Kaidate: 0 skips both the index-3 and index-2 rows, 1 skips
        ' only the index-3 row, and any other value draws both. The index-1 row after this If is
        ' drawn in every case, so each group has one to three rows.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                ' hqc labels the index-3 row. Row labels in this table are centred at 22.5, in the
                ' second column, next to the group label at 7.5.
                _currentText = Messages.hqc()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' Values in the 47.5 and 72.5 columns are right-aligned: text shorter than 10
                ' characters gets leading spaces, then x = column edge - measured width, so the
                ' text ends at PLeft + 47.5, 7.5 mm inside the rule at 55. A short value such as
                ' "12.34" gets five spaces and ends at the same point as a longer one.
                _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' CStr uses the default conversion for the stored number instead of a Messages
                ' pattern, so the digits printed follow the value itself; a value of 3 prints as
                ' "3" and a fractional value keeps all its significant decimals.
                _currentText = CStr(SharedState.SumKabeRyoX(3))
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' Format with the Messages.ihk and Messages.ieo patterns fixes how each centred
                ' value is written; these cells are not padded, because centring measures the
                ' whole string and leading spaces would push the visible digits right of the
                ' column's centre.
                _currentText = Format(SharedState.GoseiTeigenX(3, 0), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' GoseiTeigenX(3, 1) is converted with CStr and then prefixed by length: 1
                ' character gets Messages.jfm, 2 get Messages.jfn, 3 get Messages.ilp. The checks
                ' run one after another on the updated text, so a prefix can change the length and
                ' let a later check fire too, depending on the prefix lengths. Four or more
                ' characters are left unchanged.
                _currentText = CStr(SharedState.GoseiTeigenX(3, 1))
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(SharedState.GoseiTeigenX(3, 2), Messages.ieo)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                _currentText = Format(SharedState.GoseiTeigenX(3, 3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' Thin rule starting at PLeft + 15 rather than PLeft: it separates rows inside the
                ' group but leaves the group-label column open, so the label at 7.5 visually spans
                ' every row of its group.
                pn.Width = 0.1
                _currentY = _currentY + 3.5
                '罫線を書く 
                gr.DrawLine(pn, SharedState.PLeft + 15, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
                ' Leaves the cursor on the centre line of the next row, which the index-2 row
                ' below reuses without any further step.
                _currentY = _currentY + 3.5
            End If

            ' Index-2 row. Each value cell is governed by maincad.Check非木造割増2: unchecked shows the
            ' computed value, checked shows Messages.jfo in its place. The row label hqa is drawn
            ' in both cases.
            _currentText = Messages.hqa()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            ' Padding is applied after the choice between value and Messages.jfo, so a short jfo
            ' text is right-aligned against the same edge as a number; only text of 10 or more
            ' characters is drawn without added spaces.
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = CStr(SharedState.SumKabeRyoX(2))
            Else
                _currentText = Messages.jfo()
            End If
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenX(2, 0), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Same length-based prefixing as for the index-3 row, but only when Check非木造割増2 is
            ' unchecked; when it is checked Messages.jfo is used as it stands, without any prefix.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = CStr(SharedState.GoseiTeigenX(2, 1))
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenX(2, 2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenX(2, 3), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Rule between the index-2 and index-1 rows, again from PLeft + 15. When Kaidate is 0
            ' neither this nor the index-3 rule is drawn, so the index-1 row is placed on the same
            ' centre line as the group label.
            pn.Width = 0.1
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft + 15, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
            _currentY = _currentY + 3.5
        End If

        ' Index-1 row, drawn for every Kaidate value, so each group ends with it. Its values are
        ' governed by Check非木造割増1 rather than Check非木造割増2.
        _currentText = Messages.hpy()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        ' Each cell reads My.Forms.maincad.Check非木造割増1.Checked afresh; when it is ticked every
        ' value cell of this row shows Messages.jfo, while the row label hpy still prints.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        If Len(_currentText) < 10 Then
            _currentText = Space(10 - Len(_currentText)) & _currentText
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = CStr(SharedState.SumKabeRyoX(1))
        Else
            _currentText = Messages.jfo()
        End If
        If Len(_currentText) < 10 Then
            _currentText = Space(10 - Len(_currentText)) & _currentText
        End If

        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenX(1, 0), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then

            _currentText = CStr(SharedState.GoseiTeigenX(1, 1))
            If Len(_currentText) = 1 Then
                _currentText = Messages.jfm & _currentText
            End If
            If Len(_currentText) = 2 Then
                _currentText = Messages.jfn & _currentText
            End If
            If Len(_currentText) = 3 Then
                _currentText = Messages.ilp & _currentText
            End If
        Else
            _currentText = Messages.jfo()
        End If

        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenX(1, 2), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If

        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenX(1, 3), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Full-width rule from PLeft closes the X group, unlike the PLeft + 15 rules between rows,
        ' so the group-label column is divided only where one group ends and the next begins.
        pn.Width = 0.1
        _currentY = _currentY + 3.5
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
        _currentY = _currentY + 3.5

        ' Y group: the same rows, checkboxes, padding and Kaidate choices as the X group, reading
        ' SumKabeRyoY and GoseiTeigenY instead. HituyoTairyoku and the row labels are shared, so
        ' the 47.5 column shows the same values in both groups.
        _currentText = Messages.hzo()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 7.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                _currentText = Messages.hqc()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo)
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' From the 72.5 column on, this row reads the Y arrays; SumKabeRyoY(3) is
                ' converted with CStr like its X counterpart, so its digits follow the stored
                ' value.
                _currentText = CStr(SharedState.SumKabeRyoY(3))
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(SharedState.GoseiTeigenY(3, 0), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' Same length-based prefixing as in the X group, applied to GoseiTeigenY(3, 1);
                ' the prefixes depend only on the text length, not on the direction.
                _currentText = CStr(SharedState.GoseiTeigenY(3, 1))
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(SharedState.GoseiTeigenY(3, 2), Messages.ieo)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                _currentText = Format(SharedState.GoseiTeigenY(3, 3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' Closes the index-3 row with a thin rule from PLeft + 15 and steps on to the
                ' index-2 row's centre line, exactly as in the X group.
                pn.Width = 0.1
                _currentY = _currentY + 3.5
                '罫線を書く 
                gr.DrawLine(pn, SharedState.PLeft + 15, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
                _currentY = _currentY + 3.5
            End If

            _currentText = Messages.hqa()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' Index-2 row of the Y group; Check非木造割増2 swaps every value cell for Messages.jfo here
            ' as well, keeping the two groups' rows consistent.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = CStr(SharedState.SumKabeRyoY(2))
            Else
                _currentText = Messages.jfo()
            End If
            If Len(_currentText) < 10 Then
                _currentText = Space(10 - Len(_currentText)) & _currentText
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenY(2, 0), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = CStr(SharedState.GoseiTeigenY(2, 1))
                If Len(_currentText) = 1 Then
                    _currentText = Messages.jfm & _currentText
                End If
                If Len(_currentText) = 2 Then
                    _currentText = Messages.jfn & _currentText
                End If
                If Len(_currentText) = 3 Then
                    _currentText = Messages.ilp & _currentText
                End If
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenY(2, 2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenY(2, 3), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            pn.Width = 0.1
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft + 15, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
            _currentY = _currentY + 3.5
        End If

        ' Index-1 row of the Y group, drawn for every Kaidate value and governed by Check非木造割増1,
        ' the last row of the first table.
        _currentText = Messages.hpy()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 22.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        If Len(_currentText) < 10 Then
            _currentText = Space(10 - Len(_currentText)) & _currentText
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 47.5) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = CStr(SharedState.SumKabeRyoY(1))
        Else
            _currentText = Messages.jfo()
        End If
        If Len(_currentText) < 10 Then
            _currentText = Space(10 - Len(_currentText)) & _currentText
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 72.5) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenY(1, 0), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 92.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        ' The prefixing applies only to computed text; a ticked Check非木造割増1 leaves Messages.jfo
        ' without any prefix.
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = CStr(SharedState.GoseiTeigenY(1, 1))
            If Len(_currentText) = 1 Then
                _currentText = Messages.jfm & _currentText
            End If
            If Len(_currentText) = 2 Then
                _currentText = Messages.jfn & _currentText
            End If
            If Len(_currentText) = 3 Then
                _currentText = Messages.ilp & _currentText
            End If
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 117.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenY(1, 2), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 142.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenY(1, 3), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 167.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        ' After the last row's centre line, 3.5 mm more reaches the bottom edge, drawn 0.3 mm wide
        ' like the top rule. The side rules then run from _startY, the table's top rule, down to
        ' here.
        _currentY = _currentY + 3.5
        pn.Width = 0.3
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX + 1, _currentY)
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + HANIX + 1, _startY, SharedState.PLeft + HANIX + 1, _currentY)

        ' Inner column rules at 15, 30, 55, 80, 105, 130 and 155 mm start at _bottomOffset, the
        ' bottom of the title row, so they cross the header and body only. They form eight columns
        ' whose midpoints are the centres used above, e.g. 130 to 155 centres at 142.5.
        pn.Width = 0.1
        gr.DrawLine(pn, SharedState.PLeft + 15, _bottomOffset, SharedState.PLeft + 15, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 30, _bottomOffset, SharedState.PLeft + 30, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 55, _bottomOffset, SharedState.PLeft + 55, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 80, _bottomOffset, SharedState.PLeft + 80, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 105, _bottomOffset, SharedState.PLeft + 105, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 130, _bottomOffset, SharedState.PLeft + 130, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 155, _bottomOffset, SharedState.PLeft + 155, _currentY)
        ' The second table is drawn only when SharedState.TairyokuKeisan is not 11; with 11 the
        ' cursor stays at the first table's bottom rule and the third table follows directly.
        If SharedState.TairyokuKeisan = 11 Then
        Else

            ' Second table: 10 mm below the previous bottom rule, with _startY reset to its top
            ' rule for the side rules drawn at its end. Its horizontal rules end at PLeft + HANIX,
            ' 1 mm short of the first table's.
            pn.Width = 0.3

            _currentY = _currentY + 10
            _startY = _currentY
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)

            _currentY = _currentY + 3.5

            _currentText = Messages.jfp()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 90) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' Text right-aligned at PLeft + 177 on the title line, chosen by
            ' SharedState.Kouzoutai: 1, 1.25 or 1.5 pick jfq, jfr or jfs. For any other value
            ' _currentText still holds Messages.jfp, so the title text is drawn a second time at
            ' the right. sngY is not recomputed and stays the title's value.
            If SharedState.Kouzoutai = 1 Then
                _currentText = Messages.jfq()
            ElseIf SharedState.Kouzoutai = 1.25# Then
                _currentText = Messages.jfr()
            ElseIf SharedState.Kouzoutai = 1.5 Then
                _currentText = Messages.jfs()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 177) - (strSize.Width)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' _bottomOffset moves to the bottom of this table's title row; the twelve inner column
            ' rules of this table start there.
            _currentY = _currentY + 3.5
            _bottomOffset = _currentY
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            _currentY = _currentY + 3.5
            _currentText = Messages.iqj()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 6) - (strSize.Width / 2)
            ' Adding 3.5 mm before centring places Messages.iqj midway between the first and
            ' second header lines, so that one text fills the first column's two-line height.
            sngY = _currentY + 3.5 - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jft()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 19) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfu()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 33) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfv()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 47) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfw()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfx()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 75) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfy()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 89) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jed()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 103) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iip()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 117) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iim()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 131) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jfz()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 145) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jga()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 159) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.hyg()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 173) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Second header line: only the 89, 117 and 159 columns get text; Messages.jgb is drawn
            ' both at 89 and at 159.
            _currentY = _currentY + 3.5

            _currentText = Messages.jgb()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 89) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iis()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 117) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jgb()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 159) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Third header line; like the others it is centred 3.5 mm below the previous one and
            ' measured per cell.
            _currentY = _currentY + 3.5
            _currentText = Messages.jgc()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 19) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iii()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 33) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Draws the same Messages.iii text again, centred at 47, reusing strSize from the 33
            ' column without measuring again; this places it correctly because the text and font
            ' are unchanged since that measurement.
            sngX = (SharedState.PLeft + 47) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iij()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jgd()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 89) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.jeg()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 103) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' The 159 column's third header line varies with Kouzoutai like the title: 1, 1.25 and
            ' 1.5 pick jge, jgf and jgg. Any other value leaves Messages.jeg from the 103 column
            ' in _currentText, and that text is drawn here as well.
            If SharedState.Kouzoutai = 1 Then
                _currentText = Messages.jge()
            ElseIf SharedState.Kouzoutai = 1.25# Then
                _currentText = Messages.jgf()
            ElseIf SharedState.Kouzoutai = 1.5 Then
                _currentText = Messages.jgg()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 159) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.iit()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 173) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Header bottom rule. Rows of this table start with a 3.5 mm step from a rule, draw,
            ' then step 3.5 mm to the next rule, rather than sharing a centre line with a group
            ' label as in the first table.
            pn.Width = 0.1
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            ' Same Kaidate rule as the first table: 0 skips the index-3 and index-2 rows, 1 skips
            ' only index 3, any other value draws both. This table has no direction groups, so
            ' each index is a single row.
            If SharedState.Kaidate = 0 Then
            Else
                If SharedState.Kaidate = 1 Then
                Else
                    _currentY = _currentY + 3.5
                    _currentText = Messages.hqc()
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 6) - (strSize.Width / 2)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    ' HituyoQD(3, 12) is padded without a length check; a formatted value longer
                    ' than 10 characters gives Space a negative count, which raises an error and
                    ' sends control to ErrPrintKabeInc. Every unguarded Space call in the rest of
                    ' this method behaves the same way.
                    _currentText = Format(SharedState.HituyoQD(3, 12), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 24) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                    ' Sekoreikaju is read through Val: leading numeric text is converted and the
                    ' rest ignored, so empty or non-numeric text prints as 0 in the ihk pattern.
                    ' The Sekoreikaju index is two above the row index: 5 here, 4 in the index-2
                    ' row, 3 in the index-1 row.
                    _currentText = Format(Val(SharedState.Sekoreikaju(5)), Messages.ihk)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 38) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                    ' The index-3 and index-2 rows leave the 52 to 117 columns empty and carry
                    ' values only at 6, 24, 38 and from 131 to 178; the middle columns are filled
                    ' only on the index-1 row.
                    _currentText = Format(SharedState.HituyoQD(3, 13), Messages.ieo)
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 131) - (strSize.Width / 2)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.HituyoQD(3, 14), Messages.ieo)
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 145) - (strSize.Width / 2)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                    ' Right-aligned cells in this table end 2 mm short of the next rule: 24
                    ' against 26, 38 against 40, 164 against 166, 178 against the right edge at
                    ' 180.
                    _currentText = Format(SharedState.HituyoQD(3, 15), Messages.ihk)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 164) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.HituyoQD(3, 16), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 178) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    pn.Width = 0.1
                    _currentY = _currentY + 3.5
                    '罫線を書く 
                    gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + 40, _currentY)
                    ' Rules between rows run only from PLeft to PLeft + 40 and from PLeft + 124 to
                    ' the right edge, so the block from 40 to 124 stays one tall cell across all
                    ' rows, holding the single values written on the index-1 row.
                    gr.DrawLine(pn, SharedState.PLeft + 124, _currentY, SharedState.PLeft + HANIX, _currentY)
                End If

                _currentY = _currentY + 3.5
                _currentText = Messages.hqa()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 6) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' Index-2 row: Check非木造割増2 replaces each value with Messages.jfo, and the
                ' unguarded padding that follows then applies to whichever text was chosen.
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.HituyoQD(2, 12), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If

                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 24) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(Val(SharedState.Sekoreikaju(4)), Messages.ihk)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 38) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.HituyoQD(2, 13), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 131) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.HituyoQD(2, 14), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 145) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.HituyoQD(2, 15), Messages.ihk)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 164) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.HituyoQD(2, 16), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 178) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                pn.Width = 0.1
                _currentY = _currentY + 3.5
                '罫線を書く 
                gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + 40, _currentY)
                gr.DrawLine(pn, SharedState.PLeft + 124, _currentY, SharedState.PLeft + HANIX, _currentY)
            End If

            ' Index-1 row, drawn for every Kaidate value and governed by Check非木造割増1; it is the
            ' only row that fills the middle block.
            _currentY = _currentY + 3.5
            _currentText = Messages.hpy()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 6) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.HituyoQD(1, 12), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 24) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(Val(SharedState.Sekoreikaju(3)), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 38) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' SaikoTakasa, TemporarySupport, JibanSyurui, RatioT, JisinTiikiKeisu and JibanBairitu
            ' are single values rather than per-row arrays, so each appears once, on this last
            ' row, inside the middle block that the partial rules leave undivided.
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SaikoTakasa, Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 52) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.TemporarySupport, Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 66) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                ' With Option Strict Off, SharedState.JibanSyurui + 1 is computed as a number and
                ' then converted implicitly to text on assignment, so a stored 0 prints as 1. The
                ' 75 column is centred and therefore left unpadded.
                _currentText = SharedState.JibanSyurui + 1
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 75) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.RatioT, Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 89) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 103) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                ' JibanBairitu is formatted with the Messages.idb pattern, the only cell in this
                ' table using it; its neighbours use ieo or ihk.
                _currentText = Format(SharedState.JibanBairitu, Messages.idb)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 117) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.HituyoQD(1, 13), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 131) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.HituyoQD(1, 14), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 145) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.HituyoQD(1, 15), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 164) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.HituyoQD(1, 16), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 178) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            ' Closes the second table: a 0.3 mm bottom rule and side rules from _startY, then
            ' twelve 0.1 mm inner rules every 14 mm from 12 to 166, starting at _bottomOffset
            ' below the title row.
            pn.Width = 0.3
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            '罫線を書く 

            gr.DrawLine(pn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + HANIX, _startY, SharedState.PLeft + HANIX, _currentY)

            pn.Width = 0.1
            gr.DrawLine(pn, SharedState.PLeft + 12, _bottomOffset, SharedState.PLeft + 12, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 26, _bottomOffset, SharedState.PLeft + 26, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 40, _bottomOffset, SharedState.PLeft + 40, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 54, _bottomOffset, SharedState.PLeft + 54, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 68, _bottomOffset, SharedState.PLeft + 68, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 82, _bottomOffset, SharedState.PLeft + 82, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 96, _bottomOffset, SharedState.PLeft + 96, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 110, _bottomOffset, SharedState.PLeft + 110, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 124, _bottomOffset, SharedState.PLeft + 124, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 138, _bottomOffset, SharedState.PLeft + 138, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 152, _bottomOffset, SharedState.PLeft + 152, _currentY)
            gr.DrawLine(pn, SharedState.PLeft + 166, _bottomOffset, SharedState.PLeft + 166, _currentY)

            ' Note under the table only when Kouzoutai is above 1, 3 mm below the bottom rule and
            ' right-aligned at PLeft + 180. 1.5 picks jej and 1.25 picks jek; any other value
            ' above 1 leaves _currentText holding the index-1 row's last cell text, which is then
            ' drawn here.
            If SharedState.Kouzoutai > 1 Then
                _currentY = _currentY + 3
                If SharedState.Kouzoutai = 1.5 Then
                    _currentText = Messages.jej()
                End If
                If SharedState.Kouzoutai = 1.25# Then
                    _currentText = Messages.jek()
                End If
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 180) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            End If
        End If

        ' Third table, drawn in every case, 10 mm below the cursor: the first table's bottom rule
        ' when TairyokuKeisan is 11, otherwise the second table's bottom rule or, after a note
        ' line, 3 mm further down. _startY restarts at this table's top rule.
        pn.Width = 0.3
        _currentY = _currentY + 10
        _startY = _currentY
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)

        _currentY = _currentY + 3.5

        _currentText = Messages.jel()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 90) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentY = _currentY + 3.5
        ' _bottomOffset moves to the bottom of this table's title row, where its nine inner column
        ' rules will start.
        _bottomOffset = _currentY
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
        ' Column centres in this table are 7, 21, 37.5, 56.5, 75.5, 94.5, 113.5, 132.5, 151.5 and
        ' 170.5; the rules drawn at the end sit at 14, 28 and then every 19 mm up to 161, for
        ' example (28 + 47) / 2 = 37.5.
        _currentY = _currentY + 3.5
        _currentText = Messages.iqj()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 7) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jem()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jgh()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 37.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jgi()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 56.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jeq()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 75.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.hzi()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jgj()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jes()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 132.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.hyg()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 151.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jet()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        ' Second header line again 4.5 mm lower, giving an 11.5 mm header as in the first table;
        ' the 7 and 21 columns get no second-line text.
        _currentY = _currentY + 4.5
        _currentText = Messages.jeu()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 37.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jgk()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 56.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.itk()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 75.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jex()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jgl()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.jez()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 132.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jei()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 151.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        _currentText = Messages.jfa()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' A 0.3 mm rule under the header. Later rules in this table reset pn.Width themselves, so
        ' this width carries into nothing else.
        pn.Width = 0.3
        _currentY = _currentY + 3.5
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.Kaidate = 1 Then
            Else
                ' Index-3 block of two sub-rows, X then Y. The label hqc is centred 3.5 mm below
                ' the X row's centre, on the rule between the sub-rows, so it sits in the middle
                ' of the 14 mm block in the first column.
                _currentY = _currentY + 3.5

                _currentText = Messages.hqc()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 7) - (strSize.Width / 2)
                sngY = _currentY + 3.5 - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Messages.hzq()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' The total in the 80 column is split in the 42 and 61 columns by
                ' SharedState.TaiShindanKOHO: 1 or 3 shows total minus SumZatuKabeRyoXK and
                ' SumZatuKabeRyoXK, any other value total minus SumHasiraRyoXK and SumHasiraRyoXK.
                ' Both parts come from one total, so 12.50 and 2.30 give 10.20 and 2.30.
                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format((SharedState.SumKabeRyoXK(3) - SharedState.SumZatuKabeRyoXK(3)), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 42) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.SumZatuKabeRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 61) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                Else
                    _currentText = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumHasiraRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 42) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.SumHasiraRyoXK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 61) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                End If
                ' Column 80 shows the total itself, right-aligned 5 mm inside the rule at 85; the
                ' split values above end at 42 and 61, 5 mm inside the rules at 47 and 66.
                _currentText = Format(SharedState.SumKabeRyoXK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 80) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' GoseiTeigenX(3, 3) is the same value the first table shows in its 167.5 column
                ' for this row and direction, formatted with the same ihk pattern.
                _currentText = Format(SharedState.GoseiTeigenX(3, 3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                _currentText = Format(SharedState.FepHensinX(3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' HanteiKabeRyoXK is right-aligned at 137, 5 mm inside the rule at 142, and padded
                ' without a length check like the other numeric columns of this table.
                _currentText = Format(SharedState.HanteiKabeRyoXK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 137) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' RequiredFloor3Qr.Text is read from the maincad form at print time and parsed
                ' with Val, so blank or non-numeric text prints as 0 in the ieo pattern and text
                ' starting with digits keeps only that numeric part.
                _currentText = Format(Val(My.Forms.maincad.RequiredFloor3Qr.Text), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 156) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' The label's text is printed as shown on the form, without formatting or padding,
                ' centred at 170.5 in the last column.
                _currentText = My.Forms.maincad.Label精評3階X点.Text
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' Thin rule from PLeft + 14 separates the X and Y sub-rows while leaving the first
                ' column open under the spanning index label.
                pn.Width = 0.1
                _currentY = _currentY + 3.5
                '罫線を書く 
                gr.DrawLine(pn, SharedState.PLeft + 14, _currentY, SharedState.PLeft + HANIX, _currentY)
                _currentY = _currentY + 3.5

                _currentText = Messages.hzo()
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    _currentText = Format((SharedState.SumKabeRyoYK(3) - SharedState.SumZatuKabeRyoYK(3)), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 42) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.SumZatuKabeRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 61) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                Else
                    _currentText = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumHasiraRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 42) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                    _currentText = Format(SharedState.SumHasiraRyoYK(3), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    '文字のサイズを取得
                    strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                    '文字のスタート位置を計算 
                    sngX = (SharedState.PLeft + 61) - (strSize.Width)
                    sngY = _currentY - (strSize.Height / 2)
                    '文字を描く  
                    gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                End If
                _currentText = Format(SharedState.SumKabeRyoYK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 80) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                ' Y sub-row: the same columns as the X sub-row, reading SumKabeRyoYK,
                ' GoseiTeigenY(3, 3), FepHensinY and HanteiKabeRyoYK; RequiredFloor3Qr is shared
                ' by both sub-rows.
                _currentText = Format(SharedState.GoseiTeigenY(3, 3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                _currentText = Format(SharedState.FepHensinY(3), Messages.ihk)

                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(SharedState.HanteiKabeRyoYK(3), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 137) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = Format(Val(My.Forms.maincad.RequiredFloor3Qr.Text), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 156) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                _currentText = My.Forms.maincad.Label精評3階Y点.Text
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

                ' A 0.3 mm full-width rule closes the index-3 block, heavier than the 0.1 mm rule
                ' between its X and Y sub-rows, so index blocks stand apart.
                pn.Width = 0.3
                _currentY = _currentY + 3.5
                '罫線を書く 
                gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
            End If

            _currentY = _currentY + 3.5

            ' Index-2 block, drawn when Kaidate is neither 0 nor 1... and also when Kaidate is 1;
            ' only 0 skips it. Every value cell is governed by Check非木造割増2.
            _currentText = Messages.hqa()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 7) - (strSize.Width / 2)
            sngY = _currentY + 3.5 - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            _currentText = Messages.hzq()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Same TaiShindanKOHO split as in the index-3 block, now with Check非木造割増2 deciding
            ' each cell between the computed value and Messages.jfo; padding is applied after that
            ' choice.
            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format((SharedState.SumKabeRyoXK(2) - SharedState.SumZatuKabeRyoXK(2)), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 42) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumZatuKabeRyoXK(2), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 61) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            Else
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumHasiraRyoXK(2), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 42) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumHasiraRyoXK(2), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 61) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            End If
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 80) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenX(2, 3), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.FepHensinX(2), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.HanteiKabeRyoXK(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 137) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                ' RequiredFloor2Qr.Text is parsed with Val in the same way as for index 3, so
                ' blank text prints as 0 unless the checkbox replaces it with Messages.jfo.
                _currentText = Format(Val(My.Forms.maincad.RequiredFloor2Qr.Text), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 156) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = My.Forms.maincad.Label精評2階X点.Text
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' Thin rule between the X and Y sub-rows of the index-2 block, again from PLeft + 14
            ' so the hqa label column stays open.
            pn.Width = 0.1
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft + 14, _currentY, SharedState.PLeft + HANIX, _currentY)
            _currentY = _currentY + 3.5

            _currentText = Messages.hzo()
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    ' Only the index-2 Y sub-row truncates the difference to two decimals before
                    ' formatting: 12.3456 becomes 1234.56 after scaling, Fix gives 1234, and
                    ' dividing by 100 gives 12.34. Fix truncates toward zero, so -1.239 becomes
                    ' -1.23.
                    _currentText = Format(Fix((SharedState.SumKabeRyoYK(2) - SharedState.SumZatuKabeRyoYK(2)) * 100) / 100, Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 42) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumZatuKabeRyoYK(2), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 61) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            Else
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(Fix((SharedState.SumKabeRyoYK(2) - SharedState.SumHasiraRyoYK(2)) * 100) / 100, Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 42) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumHasiraRyoYK(2), Messages.ieo)
                Else
                    _currentText = Messages.jfo()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                '文字のサイズを取得
                strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
                '文字のスタート位置を計算 
                sngX = (SharedState.PLeft + 61) - (strSize.Width)
                sngY = _currentY - (strSize.Height / 2)
                '文字を描く  
                gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            End If
            ' The total in the 80 column is not truncated, so it can differ in the last digit from
            ' the truncated part in the 42 column plus the value in the 61 column.
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoYK(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 80) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.GoseiTeigenY(2, 3), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If

            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.FepHensinY(2), Messages.ihk)
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.HanteiKabeRyoYK(2), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 137) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(Val(My.Forms.maincad.RequiredFloor2Qr.Text), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 156) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増2.Checked = False Then
                _currentText = My.Forms.maincad.Label精評2階Y点.Text
            Else
                _currentText = Messages.jfo()
            End If
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

            ' A 0.3 mm full-width rule closes the index-2 block before the index-1 block starts.
            pn.Width = 0.3
            _currentY = _currentY + 3.5
            '罫線を書く 
            gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
        End If
        ' Index-1 block, drawn for every Kaidate value, so the third table has one to three index
        ' blocks. Its values are governed by Check非木造割増1.
        _currentY = _currentY + 3.5
        _currentText = Messages.hpy()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 7) - (strSize.Width / 2)
        sngY = _currentY + 3.5 - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        _currentText = Messages.hzq()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Same TaiShindanKOHO split as the upper blocks: 1 or 3 uses SumZatuKabeRyoXK, any other
        ' value SumHasiraRyoXK, with Messages.jfo replacing each value when Check非木造割増1 is ticked.
        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumZatuKabeRyoXK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 42) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoXK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        Else
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumHasiraRyoXK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 42) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoXK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        End If

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.SumKabeRyoXK(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 80) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenX(1, 3), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If

        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.FepHensinX(1), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoXK(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 137) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            ' RequiredFloor1Qr.Text is parsed with Val like the other floors; blank or non-numeric
            ' text prints as 0 when the checkbox is clear.
            _currentText = Format(Val(My.Forms.maincad.RequiredFloor1Qr.Text), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 156) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = My.Forms.maincad.Label精評1階X点.Text
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Thin rule between the X and Y sub-rows of the index-1 block, from PLeft + 14 as in the
        ' blocks above.
        pn.Width = 0.1
        _currentY = _currentY + 3.5
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft + 14, _currentY, SharedState.PLeft + HANIX, _currentY)
        _currentY = _currentY + 3.5

        _currentText = Messages.hzo()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 21) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Y sub-row of the index-1 block with the same TaiShindanKOHO split, reading
        ' SumZatuKabeRyoYK or SumHasiraRyoYK; unlike the index-2 Y sub-row the difference is not
        ' truncated before formatting.
        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumZatuKabeRyoYK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 42) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoYK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        Else
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumHasiraRyoYK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 42) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoYK(1), Messages.ieo)
            Else
                _currentText = Messages.jfo()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            '文字のサイズを取得
            strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
            '文字のスタート位置を計算 
            sngX = (SharedState.PLeft + 61) - (strSize.Width)
            sngY = _currentY - (strSize.Height / 2)
            '文字を描く  
            gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        End If
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.SumKabeRyoYK(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 80) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.GoseiTeigenY(1, 3), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If

        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 94.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.FepHensinY(1), Messages.ihk)
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 113.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoYK(1), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 137) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(Val(My.Forms.maincad.RequiredFloor1Qr.Text), Messages.ieo)
        Else
            _currentText = Messages.jfo()
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 156) - (strSize.Width)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)
        If My.Forms.maincad.Check非木造割増1.Checked = False Then
            _currentText = My.Forms.maincad.Label精評1階Y点.Text
        Else
            _currentText = Messages.jfo()
        End If
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = (SharedState.PLeft + 170.5) - (strSize.Width / 2)
        sngY = _currentY - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Black, sngX, sngY)

        ' Closes the third table: a 0.3 mm bottom rule and side rules from _startY, then nine 0.1
        ' mm inner rules at 14, 28, 47, 66, 85, 104, 123, 142 and 161, all starting at
        ' _bottomOffset below the title row.
        pn.Width = 0.3
        _currentY = _currentY + 3.5
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _currentY, SharedState.PLeft + HANIX, _currentY)
        '罫線を書く 
        gr.DrawLine(pn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + HANIX, _startY, SharedState.PLeft + HANIX, _currentY)

        pn.Width = 0.1
        gr.DrawLine(pn, SharedState.PLeft + 14, _bottomOffset, SharedState.PLeft + 14, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 28, _bottomOffset, SharedState.PLeft + 28, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 47, _bottomOffset, SharedState.PLeft + 47, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 66, _bottomOffset, SharedState.PLeft + 66, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 85, _bottomOffset, SharedState.PLeft + 85, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 104, _bottomOffset, SharedState.PLeft + 104, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 123, _bottomOffset, SharedState.PLeft + 123, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 142, _bottomOffset, SharedState.PLeft + 142, _currentY)
        gr.DrawLine(pn, SharedState.PLeft + 161, _bottomOffset, SharedState.PLeft + 161, _currentY)
        ' Each GDI object created in this method is disposed before the normal return; Exit Sub
        ' keeps control from falling through into the error block below.
        FONT4.Dispose()
        pn.Dispose()
        myBrush1.Dispose()
        stF.Dispose()
        Exit Sub

' Reached from any runtime error after On Error. Messages.iqx is drawn in 72 pt bold silver over
' whatever part of the tables was already drawn, then the objects are disposed and the method
' returns without raising the error to the caller.
ErrPrintKabeInc:
        meirin = 72
        FONT4.Dispose()
        ' The font face for the message comes from Messages.ә rather than SharedState.InsatuFont,
        ' so it does not depend on the font used for the tables.
        FONT4 = New Font(Messages.ә(), meirin, FontStyle.Bold)
        _currentText = Messages.iqx()
        '文字のサイズを取得
        strSize = gr.MeasureString(_currentText, FONT4, 5000, stF)
        '文字のスタート位置を計算 
        sngX = 105 - (strSize.Width / 2)
        ' Centred at an absolute 105 mm across, not offset from PLeft, and at PTop + 140 mm down,
        ' so the message position ignores where the cursor had reached when the error occurred.
        sngY = (SharedState.PTop + 140) - (strSize.Height / 2)
        '文字を描く  
        gr.DrawString(_currentText, FONT4, Brushes.Silver, sngX, sngY)
        ' Disposal mirrors the normal exit. An error raised while this block itself runs is not
        ' handled here and passes to the caller.
        FONT4.Dispose()
        pn.Dispose()
        myBrush1.Dispose()
        stF.Dispose()

    End Sub
#End Region
End Class
End Namespace
