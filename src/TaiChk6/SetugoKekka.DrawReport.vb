' Renders one page of a tabular report as a bitmap in PictureBox1, drawing with GDI+ in millimetre
' units. Records come from ListBox4, fifteen per page, chosen by the 1-based _pageIndex that must
' be set before the call. Each record is a delimited string split into numbered fields. With an
' empty list only a red notice is drawn. Otherwise a title block and a two-line column header come
' first, then one multi-line block per record whose values appear depending on field values and on
' SharedState.TaiShindan, and finally the outer frame and full-height column rules.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    ''' <summary>
    ''' Scratch text buffer for DrawReport. Each string is loaded here, measured, then drawn, and
    ''' while a record is split it holds the unparsed remainder. After drawing it keeps the last
    ''' text drawn.
    ''' </summary>
    Dim _currentCode As String = ""

    ''' <summary>
    ''' 形状データ（表）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawReport()
        '罫線用PEN
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' Only the grey unit-price band uses this brush, and its Color is replaced before each
        ' fill. All text is drawn with Brushes.Black or Brushes.Red instead.
        Dim myBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim maxPoint As Single '最大値

        '最大値設定初期化
        maxPoint = 9

        'フォント（行）
        Dim myFont2 As New Font(Messages.FontGyo, 9, FontStyle.Regular)

        'グラフの位置座標（X, Y）
        Dim X As Single
        ' Y is the running vertical cursor in millimetres. Each record block advances it, and the
        ' frame drawn after the loop uses its final value as the table bottom.
        Dim Y As Single
        ' Z keeps the table's top edge (22 mm), so the outer frame and the full-height column
        ' rules can be drawn from it once every row is placed.
        Dim Z As Single
        ' Zz is the top of the current record block, or the header's bottom rule for the first
        ' record on a page. The per-record vertical rules start from it.
        Dim Zz As Single

        ' Default StringFormat. With the 5000 layout width, in millimetres here, MeasureString
        ' does not wrap, so MS gives single-line extents for centring and right alignment.
        Dim SF As New StringFormat

        '印刷用座標
        Dim Xx As Single
        ' Xx and Yy are the top-left corner passed to DrawString. Most positions subtract half of
        ' MS to centre text on a column midpoint and a line Y, or subtract the full width to
        ' right-align it.
        Dim Yy As Single


        'グラフ（データ）
        Dim myPoint(4) As Single
        ' Holds one record's fields 1 to 34 after splitting. Index 0 is cleared each time but
        ' never filled.
        Dim myKahei(35) As String


        ' 10 mm left margin. The table spans 10 to 190 mm horizontally.
        X = 10
        Y = 0

        PictureBox1.Left = 0
        PictureBox1.Top = 0
        '幅設定
        PictureBox1.Width = 730
        '長さ設定
        If ListBox4.Items.Count > (_pageIndex * 15) Then
            ' More records follow this page, so it holds a full 15 rows and gets the maximum
            ' height. For example, 40 items on page 2 land here because 40 > 30.
            PictureBox1.Height = 1700
        ElseIf ListBox4.Items.Count = 0 Then
            ' Only the single notice is drawn in this case, so a small strip is enough.
            PictureBox1.Height = 100
        Else
            ' Last page, sized from millimetres: 30 mm for title and header plus 27 mm per
            ' remaining row, times 3.8 (one millimetre is about 3.78 pixels at 96 dpi), plus 50
            ' pixels. For example, 20 items on page 2 leave 5 rows: (30 + 135) * 3.8 + 50 = 677. A
            ' record block advances Y by 24 mm, or 27.5 mm when field 13 gets its own line.
            PictureBox1.Height = (30 + (ListBox4.Items.Count - ((_pageIndex - 1) * 15)) * 27) * 3.8 + 50
        End If

        'イメージ設定
        Dim myBMP As Bitmap
        ' The bitmap matches the box size in pixels, so the height chosen above bounds how far
        ' down the drawing can reach before it is clipped.
        myBMP = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        'ピクチャーボックスに画像をセット
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = myBMP
        ' The previous bitmap is disposed only after the box has switched to the new one, so the
        ' box is never left pointing at a disposed image.
        If oldImage IsNot Nothing Then oldImage.Dispose()

        'PictureBox1をGraphicsオブジェクトへ
        Dim myGraphics As Graphics
        ' Drawing goes straight into the box's bitmap. Because PageUnit is set to millimetres
        ' next, every coordinate, font measurement and pen width below is in millimetres, not
        ' pixels.
        myGraphics = Graphics.FromImage(PictureBox1.Image)

        '単位をミリメートルへ設定
        myGraphics.PageUnit = GraphicsUnit.Millimeter

        Dim MS As SizeF


        ' Empty list: only a red notice centred on x = 100 mm, y = 10 mm is drawn. Every GDI
        ' object is disposed here because the early exit skips the cleanup at the end.
        If ListBox4.Items.Count = 0 Then

            myFont2.Dispose()
            myFont2 = New Font(Messages.FontGyo, 14, FontStyle.Bold)

            _currentCode = Messages.Setugou

            '文字の表示位置決定
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 90 - (MS.Width / 2)
            Yy = 10 - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Red, Xx, Yy)

            myFont2.Dispose()
            myPen.Dispose()
            myBrush.Dispose()
            myGraphics.Dispose()
            Exit Sub
        End If

        ' The page counter appears only when the records span more than one page.
        If ListBox4.Items.Count > 15 Then

            myFont2.Dispose()
            myFont2 = New Font(Messages.FontGyo, 12, FontStyle.Bold)
            ' Total pages is a ceiling made by adding 0.99 and truncating. 16 items give Fix(1.067
            ' + 0.99) = 2, 30 give Fix(2.99) = 2, and 31 give 3. This works because count / 15,
            ' when not whole, has a fractional part of at least 1/15.
            _currentCode = _pageIndex & Messages.Page1 & Fix(ListBox4.Items.Count / 15 + 0.99)
            '文字の表示位置決定
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            ' The counter sits at the left margin near the top, not centred.
            Xx = X
            Yy = 5
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Red, Xx, Yy)

        End If

        ' Each time myFont2 is replaced, the previous instance is disposed first, so only one font
        ' object is live and the final cleanup frees the last one.
        myFont2.Dispose()
        myFont2 = New Font(Messages.FontGyo, 9, FontStyle.Regular)


        ' Title block: four lines starting at x = 30 and centred vertically on y = 5, 9, 13 and 17
        ' mm.
        _currentCode = Messages.Tyousa
        '文字の表示位置決定
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 20
        Yy = 5 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        ' The second and third title lines depend on SharedState.TaiShindan being 1 or 2. The same
        ' flag decides the extra value columns and the width of the grey band further down.
        If SharedState.TaiShindan = 1 Then
            _currentCode = Messages.Taitoiki
        ElseIf SharedState.TaiShindan = 2 Then
            _currentCode = Messages.SitaTaiIki
        End If
        '文字の表示位置決定
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 20
        Yy = 9 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)



        If SharedState.TaiShindan = 1 Then
            _currentCode = Messages.GokShiyou
        ElseIf SharedState.TaiShindan = 2 Then
            _currentCode = Messages.SitaSiyou
        End If

        ' No new measurement here. The height from the previous line is reused, which holds
        ' because the font is unchanged.
        Xx = 10 + 20
        Yy = 13 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Ichiran
        Xx = 10 + 20
        Yy = 17 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        Y = 22

        Z = Y


        ' Outer edges and record separators use a 0.5 mm pen, interior rules 0.1 mm.
        myPen.Width = 0.5
        '横
        myGraphics.DrawLine(myPen, 10, Y, 10 + 180, Y)


        ' First header line is centred on y = 25. Column midpoints follow the rules drawn later:
        ' 15 (10-20), 25 (20-30), 38 (30-46), 57 (46-68), 75 (68-82), 91 (82-100), 109 (100-118),
        ' 127 (118-136), 145 (136-154), 163 (154-172) and 181 (172-190).
        Y = Y + 3

        _currentCode = Messages.No
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 5 - (MS.Width / 2)
        ' Captions with nothing beneath them on the second header line (x = 15, 25, 75 and 109)
        ' sit 1.5 mm lower, so they are centred across both header lines.
        Yy = Y + 1.5 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Code
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 15 - (MS.Width / 2)
        Yy = Y + 1.5 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Name
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 28 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Age
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 47 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Sei
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 65 - (MS.Width / 2)
        Yy = Y + 1.5 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Tai
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 81 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


        _currentCode = Messages.But
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 99 - (MS.Width / 2)
        Yy = Y + 1.5 - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Um
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 117 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        '初診の場合表示
        If SharedState.TaiShindan = 2 Then
            ' The columns at 145 and 181 get captions only when TaiShindan is 2. Their rules are
            ' drawn in either mode, so the cells stay blank for mode 1.
            _currentCode = Messages.Nen
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 135 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
        End If

        _currentCode = Messages.Sinryoh
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 153 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


        '初診の場合表示
        If SharedState.TaiShindan = 2 Then
            _currentCode = Messages.Sinsatu
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 171 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
        End If


        ' Second header line at y = 28. It carries sub-captions under the 38, 57, 91, 127, 145,
        ' 163 and 181 columns.
        Y = Y + 3

        _currentCode = Messages.Detail

        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 28 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Unit
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 47 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


        _currentCode = Messages.Hinban
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 81 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        _currentCode = Messages.Tanka
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 117 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

        '初診の場合表示
        If SharedState.TaiShindan = 2 Then
            _currentCode = Messages.Su
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 135 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
        End If

        _currentCode = Messages.Tanka
        MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
        Xx = 10 + 153 - (MS.Width / 2)
        Yy = Y - (MS.Height / 2)
        'グラフ描画（データ）
        myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


        '初診の場合表示
        If SharedState.TaiShindan = 2 Then
            _currentCode = Messages.Su
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 171 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
        End If


        Y = Y + 3

        myPen.Width = 0.1
        '縦 
        myGraphics.DrawLine(myPen, 10 + 62 + 10, Z, 10 + 62 + 10, Y)

        myGraphics.DrawLine(myPen, 10 + 62 + 28, Z, 10 + 62 + 28, Y)
        myGraphics.DrawLine(myPen, 10 + 62 + 64, Z, 10 + 62 + 64, Y)
        myGraphics.DrawLine(myPen, 10 + 62 + 100, Z, 10 + 62 + 100, Y)

        ' For the first record on a page, the header's bottom rule serves as the top of the block.
        Zz = Y

        myPen.Width = 0.5
        '横
        myGraphics.DrawLine(myPen, 10, Y, 10 + 180, Y)

        Dim I As Integer


        ' Fifteen records per page with a 1-based _pageIndex, so page 2 covers indexes 15 to 29.
        ' The loop leaves early at the end of the list, for example at index 20 when there are 20
        ' items.
        For I = ((_pageIndex - 1) * 15) To ((_pageIndex - 1) * 15) + 14
            If (ListBox4.Items.Count - 1) < I Then
                Exit For
            End If

            Dim Col As Integer


            ' Clearing first ensures that no field carries over from the previous record.
            For Col = 0 To 34
                myKahei(Col) = ""
            Next

            _currentCode = ListBox4.Items(I).ToString

            ' Each item must hold at least 33 delimiters: fields 1 to 33 are cut off one at a time
            ' and the remainder becomes field 34. With fewer, InStr returns 0 and Left receives a
            ' length of -1, which raises an ArgumentException.
            For Col = 1 To 33
                myKahei(Col) = Microsoft.VisualBasic.Left(_currentCode, InStr(_currentCode, Messages.Delimiter) - 1)
                _currentCode = Microsoft.VisualBasic.Mid(_currentCode, InStr(_currentCode, Messages.Delimiter) + 1)
            Next

            myKahei(34) = _currentCode


            ' The first record on a page reuses the header's thick bottom rule instead of drawing
            ' another.
            If I <> ((_pageIndex - 1) * 15) Then
                Zz = Y
                '罫線
                myPen.Width = 0.5
                '横
                myGraphics.DrawLine(myPen, 10, Y, 10 + 180, Y)
            End If

            Y = Y + 3

            _currentCode = Messages.Kazu

            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 65 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            '数量がある場合
            If Val(myKahei(27)) > 0 Then


                ' Val turns empty or non-numeric fields into 0, so blank fields skip these
                ' conditional blocks. Fields 26 and 27 are centred under the 91 and 109 columns.
                _currentCode = Format(Val(myKahei(26)), Messages.KazuF)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 81 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


                _currentCode = Format(Val(myKahei(27)), Messages.KazuF)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 99 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            End If

            '分割数がある場合
            If Val(myKahei(15)) > 0 Then
                ' Right-aligned values end 5 mm before their column's right rule: at 131, 149, 167
                ' and 185 for the columns ending at 136, 154, 172 and 190.
                _currentCode = Format(Val(myKahei(15)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 121 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                If SharedState.TaiShindan = 2 Then
                    ' This field is drawn as the number Val parses, unformatted and converted to
                    ' text implicitly, so non-numeric text shows as 0. The mode-2 fields on the
                    ' later lines are drawn as raw text.
                    _currentCode = Val(myKahei(16))

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 139 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
                End If

                _currentCode = Format(Val(myKahei(28)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 157 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                If SharedState.TaiShindan = 2 Then
                    _currentCode = Val(myKahei(29))

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 175 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
                End If

            End If

            ' Thin rule 6 mm below the block top, from the 68 mm rule to the right edge. The left
            ' columns are not divided, so their stacked values straddle it.
            myPen.Width = 0.1
            '罫線
            Y = Y + 3
            '横
            myGraphics.DrawLine(myPen, 10 + 58, Y, 10 + 180, Y)


            _currentCode = myKahei(3)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 5 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            _currentCode = myKahei(4)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 15 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            ' Fields 2 and 1 are stacked 2 mm above and below the rule just drawn, right-aligned
            ' at 43 mm. Fields 5 and 6 are stacked the same way, centred at 57.
            _currentCode = Format(Val(myKahei(2)), Messages.KazuF)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 33 - MS.Width
            Yy = Y - 2 - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            _currentCode = Format(Val(myKahei(1)), Messages.KazuF)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 33 - MS.Width
            Yy = Y + 2 - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)


            _currentCode = myKahei(5)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 47 - (MS.Width / 2)
            Yy = Y - 2 - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            _currentCode = Format(Val(myKahei(6)), Messages.KazuF)
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 47 - (MS.Width / 2)
            Yy = Y + 2 - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            Y = Y + 3
            If Val(myKahei(9)) > 0 Then

                _currentCode = Messages.Suryo

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 65 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                If Val(myKahei(8)) > 0 Then
                    _currentCode = Format(Val(myKahei(7)), Messages.KazuF)
                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 81 - (MS.Width / 2)
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                    _currentCode = Format(Val(myKahei(8)), Messages.KazuF)
                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 99 - (MS.Width / 2)
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
                End If

                _currentCode = Format(Val(myKahei(9)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 121 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                '初診の場合表示
                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(11)

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 139 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                End If

                _currentCode = Format(Val(myKahei(10)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 157 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                '初診の場合表示
                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(12)

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 175 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                End If

                If Val(myKahei(13)) > 0 Then
                    Y = Y + 3.5
                End If

            End If

            If Val(myKahei(13)) > 0 Then

                ' Field 13 fills both value columns at 131 and 167, and in mode 2 field 14 fills
                ' both 149 and 185.
                _currentCode = Messages.Hasu
                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 65 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                _currentCode = Format(Val(myKahei(13)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 121 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                '初診の場合表示
                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(14)

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 139 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                End If

                _currentCode = Format(Val(myKahei(13)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 157 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                '初診の場合表示
                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(14)

                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 175 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                End If


            End If

            Y = Y + 3
            myGraphics.DrawLine(myPen, 10 + 58, Y, 10 + 180, Y)
            Y = Y + 3

            '定量 or 保険点数がある場合
            If Val(myKahei(27)) > 0 Or Val(myKahei(31)) > 0 Then
                ' The caption and field 25 are stacked in the 46-68 column, field 25 4 mm lower.
                ' They appear when either field 27 or field 31 is positive.
                _currentCode = Messages.Teiryoh

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 47 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                _currentCode = Format(Val(myKahei(25)), Messages.KazuF)
                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 47 - (MS.Width / 2)
                Yy = Y + 4 - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
            End If

            ' This caption is drawn for every record, whether or not fields 30 and 31 carry
            ' values.
            _currentCode = Messages.Hoken
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 65 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            If Val(myKahei(31)) > 0 Then

                _currentCode = Format(Val(myKahei(30)), Messages.KazuF)
                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 81 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)

                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                _currentCode = Format(Val(myKahei(31)), Messages.KazuF)
                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 99 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            End If

            If Val(myKahei(17)) > 0 Then

                _currentCode = Format(Val(myKahei(17)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 121 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(18)
                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 139 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
                End If


                _currentCode = Format(Val(myKahei(32)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 157 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                If SharedState.TaiShindan = 2 Then
                    _currentCode = myKahei(33)
                    MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                    Xx = 10 + 175 - MS.Width
                    Yy = Y - (MS.Height / 2)
                    'グラフ描画（データ）
                    myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
                End If

            End If

            ' The 82 and 100 rules end here, above the unit-price line, leaving 68 to 118
            ' undivided on that line.
            Y = Y + 3


            myPen.Width = 0.1
            '罫線
            '縦 

            myGraphics.DrawLine(myPen, 10 + 62 + 10, Zz, 10 + 62 + 10, Y)
            myGraphics.DrawLine(myPen, 10 + 62 + 28, Zz, 10 + 62 + 28, Y)


            ' Unit-price line, which every record has.
            Y = Y + 3

            '単価
            If SharedState.TaiShindan = 1 Then
                ' The grey band is painted before this line's text, before the 136 and 172 rules
                ' of this block and before the 154 rule drawn after the loop, so all of them
                ' appear over it. It is 6 mm high, centred on the line, and spans 154-172 in mode
                ' 1 and 154-190 otherwise.
                myBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                myPoint(1) = 10 + 144
                myPoint(2) = Y - 3
                myPoint(3) = 18
                myPoint(4) = 6
                ' myBrush : 塗りつぶしを行うブラシ
                ' myPoint : 塗りつぶしを行う座標を配列で渡す
                myGraphics.FillRectangle(myBrush, myPoint(1), myPoint(2), myPoint(3), myPoint(4))
            Else
                myBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                myPoint(1) = 10 + 144
                myPoint(2) = Y - 3
                myPoint(3) = 36
                myPoint(4) = 6
                ' myBrush : 塗りつぶしを行うブラシ
                ' myPoint : 塗りつぶしを行う座標を配列で渡す
                myGraphics.FillRectangle(myBrush, myPoint(1), myPoint(2), myPoint(3), myPoint(4))

            End If

            _currentCode = Messages.TankaLabel
            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 65 - (MS.Width / 2)
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            _currentCode = Format(Val(myKahei(19)), Messages.Wari)

            MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
            Xx = 10 + 121 - MS.Width
            Yy = Y - (MS.Height / 2)
            'グラフ描画（データ）
            myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            '初診時
            If SharedState.TaiShindan = 2 Then
                _currentCode = myKahei(20)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 139 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            End If

            ' When field 34 exceeds field 21, both go into one caption in 8 pt, centred at 163
            ' with message texts between and after them. Otherwise field 21 alone is right-aligned
            ' like the other values. Both sides are compared by Val, so non-numeric text counts as
            ' 0.
            If Val(myKahei(34)) > Val(myKahei(21)) Then
                'フォント（行）
                myFont2.Dispose()
                myFont2 = New Font(Messages.FontGyo, 8, FontStyle.Regular)


                _currentCode = Format(Val(myKahei(21)), Messages.Wari) & Messages.OrKakuti & Format(Val(myKahei(34)), Messages.Wari) & Messages.Igai

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 153 - (MS.Width / 2)
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

                'フォント（行）
                myFont2.Dispose()
                ' Restores the 9 pt font used for every other line before the next record.
                myFont2 = New Font(Messages.FontGyo, 9, FontStyle.Regular)

            Else

                _currentCode = Format(Val(myKahei(21)), Messages.Wari)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 157 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)
            End If

            '初診の場合表示
            If SharedState.TaiShindan = 2 Then
                _currentCode = myKahei(22)

                MS = myGraphics.MeasureString(_currentCode, myFont2, 5000, SF)
                Xx = 10 + 175 - MS.Width
                Yy = Y - (MS.Height / 2)
                'グラフ描画（データ）
                myGraphics.DrawString(_currentCode, myFont2, Brushes.Black, Xx, Yy)

            End If

            '罫線
            '横
            myPoint(1) = 10 + 58
            ' Separates the unit-price line from the one above, at its top edge 3 mm above its
            ' centre. It still uses the 0.1 mm pen set earlier in the block.
            myPoint(2) = Y - 3
            myPoint(3) = 10 + 180
            myPoint(4) = Y - 3
            myGraphics.DrawLine(myPen, myPoint(1), myPoint(2), myPoint(3), myPoint(4))

            ' Block bottom. The 136 and 172 rules run the full block height from Zz.
            Y = Y + 3
            myPen.Width = 0.1
            '罫線
            '縦 
            myGraphics.DrawLine(myPen, 10 + 62 + 64, Zz, 10 + 62 + 64, Y)
            myGraphics.DrawLine(myPen, 10 + 62 + 100, Zz, 10 + 62 + 100, Y)

        Next

        ' After the loop Y is the bottom of the last record, or the header bottom at 31 mm if this
        ' page has no records.
        myPen.Width = 0.5
        '横
        myGraphics.DrawLine(myPen, 10, Y, 10 + 180, Y)

        '縦
        myGraphics.DrawLine(myPen, 10, Z, 10, Y)
        myGraphics.DrawLine(myPen, 10 + 180, Z, 10 + 180, Y)


        ' Full-height interior rules from the table top: 20, 30, 46 and 68 separate the left
        ' columns, and 118 and 154 separate value columns. Together with the per-block rules at
        ' 82, 100, 136 and 172 they complete the column grid.
        myPen.Width = 0.1

        '内枠
        '縦
        myGraphics.DrawLine(myPen, 10 + 10, Z, 10 + 10, Y)
        myGraphics.DrawLine(myPen, 10 + 20, Z, 10 + 20, Y)
        myGraphics.DrawLine(myPen, 10 + 36, Z, 10 + 36, Y)
        myGraphics.DrawLine(myPen, 10 + 58, Z, 10 + 58, Y)

        myGraphics.DrawLine(myPen, 10 + 108, Z, 10 + 108, Y)
        myGraphics.DrawLine(myPen, 10 + 144, Z, 10 + 144, Y)

        ' Final cleanup, matching the one done before the early exit for an empty list.
        myFont2.Dispose()
        myPen.Dispose()
        myBrush.Dispose()
        myGraphics.Dispose()

    End Sub


End Class
End Namespace
