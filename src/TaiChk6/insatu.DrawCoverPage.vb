' Draws the printed cover page of the report onto a Graphics surface in millimetre units. The
' routine first fixes the page margins from the printer offsets and stores them in
' SharedState.PLeft and PTop. It then lays out a shadowed title box, centred headings chosen from
' SharedState flags, the building name and two rows of form fields, and finally a vertical list of
' the optional Komoku entries. Text comes from the Messages resources or SharedState arrays, and
' the form's _currentText and _currentY fields serve as scratch values. A runtime error diverts to
' a handler that stamps a large grey message over whatever was already drawn.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '表紙
    Private Sub DrawCoverPage(ByVal g As Drawing.Graphics)

        ' Any error from here on, such as a font that cannot be created or an out-of-range
        ' SharedState array index, jumps to PRHN1 at the end; whatever was drawn before the error
        ' stays on the page.
        On Error GoTo PRHN1

        ' One pen is reused for every outline and rule; its Width is set before each use and is
        ' read in millimetres once PageUnit is set below.
        Dim pen As New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Haikei As Rectangle
        Dim MyFont As Font
        Dim FontHeight As Single '文字のポイント数
        ' One default StringFormat is passed to every MeasureString call, while the DrawString
        ' calls use their own default format.
        Dim MyStringFormat As New StringFormat
        Dim MyString As String
        ' Elements 1 and 2 give the end points of each horizontal rule drawn later.
        Dim MyPoints(4) As PointF
        Dim MyX As Single
        Dim MyY As Single
        Dim MySize As SizeF

        '表紙
        FontHeight = 20
        ' Every later size change disposes the previous Font before creating the next, so only one
        ' Font object is held at a time. Font sizes stay in points even though coordinates become
        ' millimetres.
        MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)

        ' From here every X, Y, width and height, including MeasureString results, is in
        ' millimetres, so the fixed offsets below (180, 30, 90 and so on) are millimetre distances
        ' from PLeft and PTop.
        g.PageUnit = System.Drawing.GraphicsUnit.Millimeter

        '印刷中央揃え
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' When this option is ticked the whole page shifts 4 mm left, so an offset of 3 then gives
        ' PLeft 13.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft -= 4
        End If
        ' Shadow: a black 119 x 36 mm block placed 1 mm right of and below the frame, so the white
        ' box painted next over it leaves a 1 mm black edge on the right and bottom.
        Haikei.X = SharedState.PLeft + 31
        Haikei.Y = SharedState.PTop + 24
        Haikei.Width = 119
        Haikei.Height = 36
        g.FillRectangle(Brushes.Black, Haikei)
        ' White box covering most of the shadow, then outlined with a 0.3 mm line.
        Haikei.X = SharedState.PLeft + 30
        Haikei.Y = SharedState.PTop + 23
        Haikei.Width = 119
        Haikei.Height = 36
        g.FillRectangle(Brushes.White, Haikei)
        pen.Width = 0.3
        g.DrawRectangle(pen, Haikei)
        ' Inner frame 1 mm inside the outer one on every side (117 x 34 instead of 119 x 36),
        ' drawn with a thinner 0.1 mm line to form a double border.
        Haikei.X = SharedState.PLeft + 31
        Haikei.Y = SharedState.PTop + 24
        Haikei.Width = 117
        Haikei.Height = 34
        pen.Width = 0.1
        g.DrawRectangle(pen, Haikei)

        '上段見出し
        FontHeight = 8
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)
        ' The version prefix goes 10 mm above PTop at the left margin, not centred; its measured
        ' size plays no part in its position.
        _currentText = _versionPrefix

        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft
        MyY = SharedState.PTop - 10
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        '題
        FontHeight = 10.5
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)
        _currentText = Messages.kne

        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        ' Centring within a 180 mm text width: the \ operator rounds its Single operands to whole
        ' numbers before dividing. A 61.7 mm wide string gives 180 - 61.7 = 118.3, rounded to 118
        ' and halved to 59, so the text starts at PLeft + 59. Y centres the line on PTop + 30 the
        ' same way, using half the rounded height.
        MyX = SharedState.PLeft + (180 - MySize.Width) \ 2
        MyY = SharedState.PTop + 30 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        '診断項目

        FontHeight = 20
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)

        ' Report type 3 uses a smaller 14 pt heading built by kpf(); any other value keeps 20 pt
        ' and chooses kpg when TaiShindan is 1, kph otherwise.
        If SharedState.HokokusyoBango = 3 Then
            FontHeight = 14
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)
            _currentText = Messages.kpf()
        Else
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.kpg  '診断項目
            Else
                _currentText = Messages.kph  '診断項目
            End If
        End If

        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + (180 - MySize.Width) \ 2
        ' Centred on PTop + 38, below the title line at 30 and inside the box that spans PTop + 23
        ' to PTop + 59.
        MyY = SharedState.PTop + 38 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        FontHeight = 10.5
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeight, System.Drawing.FontStyle.Regular)
        ' Cleared first so that when no branch below matches, an empty string is drawn rather than
        ' the previous heading.
        _currentText = ""
        ' For report type 3 the line is the TaiShindan text followed by a suffix chosen by
        ' TaiShindanKOHO 1 to 3. For other types it is a TaiShindanKOHO prefix followed by a
        ' suffix for TairyokuKeisan 1, 11, 2 or 22. Unmatched values add nothing, so
        ' TaiShindanKOHO 2 with TairyokuKeisan 5 prints only kni.
        If SharedState.HokokusyoBango = 3 Then
            If SharedState.TaiShindan = 1 Then 'H28.4.1
                _currentText = Messages.kpi
            Else
                _currentText = Messages.kpj
            End If

            If SharedState.TaiShindanKOHO = 1 Then
                _currentText = _currentText & Messages.kpk
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                _currentText = _currentText & Messages.kpl
            ElseIf SharedState.TaiShindanKOHO = 3 Then
                _currentText = _currentText & Messages.kpm
            End If

            '耐力要素 無し
        Else
            If SharedState.TaiShindanKOHO = 1 Then
                _currentText = Messages.knh
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                _currentText = Messages.kni
            ElseIf SharedState.TaiShindanKOHO = 3 Then
                _currentText = Messages.knj
            End If


            If SharedState.TairyokuKeisan = 1 Then
                _currentText = _currentText & Messages.knk
            ElseIf SharedState.TairyokuKeisan = 11 Then
                _currentText = _currentText & Messages.knl
            ElseIf SharedState.TairyokuKeisan = 2 Then
                _currentText = _currentText & Messages.knm
            ElseIf SharedState.TairyokuKeisan = 22 Then
                _currentText = _currentText & Messages.knn
            End If
        End If
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + (180 - MySize.Width) \ 2
        MyY = SharedState.PTop + 46 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        MyString = ""
        ' Mid(..., 5) keeps VERSION from its fifth character onward, dropping the first four; a
        ' VERSION of four characters or fewer yields an empty tail.
        MyString = Messages.ikw & Mid(SharedState.VERSION, 5)
        ' The 10.5 pt font set above is still active and is reused for this version line, centred
        ' on PTop + 52.
        _currentText = Messages.kno & MyString & SharedState.VERSIONSUB

        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + (180 - MySize.Width) \ 2
        MyY = SharedState.PTop + 52 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        ' A value of 0 skips the verdict line altogether; values 1 to 5 each pick one message,
        ' drawn at 14 pt and centred on PTop + 67, just below the box.
        If SharedState.SindanNaiyoChk = 0 Then

        Else
            '倒壊　安全　修正
            If SharedState.SindanNaiyoChk = 1 Then '倒壊
                _currentText = Messages.knp
            ElseIf SharedState.SindanNaiyoChk = 2 Then '安全
                _currentText = Messages.knq
            ElseIf SharedState.SindanNaiyoChk = 3 Then '修正
                _currentText = Messages.knr
            ElseIf SharedState.SindanNaiyoChk = 4 Then
                _currentText = Messages.kns
            ElseIf SharedState.SindanNaiyoChk = 5 Then
                _currentText = Messages.knt
            End If
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, 14, System.Drawing.FontStyle.Regular)
            MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
            MyX = SharedState.PLeft + (180 - MySize.Width) \ 2
            MyY = SharedState.PTop + 67 - (MySize.Height \ 2)
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If

        Dim FontHeightM As Single

        ' Building-name row: the label sits at PLeft + 40 and the value at PLeft + 65, both
        ' centred vertically on PTop + 90.
        FontHeightM = 10.5
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeightM, System.Drawing.FontStyle.Regular)
        _currentText = Messages.knu
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 40
        MyY = SharedState.PTop + 90 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        FontHeightM = 12
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeightM, System.Drawing.FontStyle.Regular)

        ' Names shorter than 13 characters get the ilb text drawn separately at a fixed PLeft +
        ' 125, so its column does not depend on the name. Longer names have knv appended directly
        ' to them instead. Len counts characters, not the measured width.
        If Len(SharedState.SyvovanSyosiki(3)) < 13 Then '1行の場合
            _currentText = SharedState.SyvovanSyosiki(3) '市町村様式１フリー項目３（建物名）
            MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
            MyX = SharedState.PLeft + 65
            MyY = SharedState.PTop + 90 - (MySize.Height \ 2)
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = Messages.ilb
            MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
            MyX = SharedState.PLeft + 125
            MyY = SharedState.PTop + 90 - (MySize.Height \ 2)
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        Else '2行の場合
            _currentText = SharedState.SyvovanSyosiki(3) & Messages.knv  '市町村様式１フリー項目３（建物名）
            MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
            MyX = SharedState.PLeft + 65
            MyY = SharedState.PTop + 90 - (MySize.Height \ 2)
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If

        ' Rule under the building-name row, 110 mm long from PLeft + 35 to PLeft + 145 at PTop +
        ' 94; only points 1 and 2 are drawn.
        pen.Width = 0.1
        MyPoints(1).X = SharedState.PLeft + 35
        MyPoints(1).Y = SharedState.PTop + 94
        MyPoints(2).X = SharedState.PLeft + 145
        MyPoints(2).Y = SharedState.PTop + 94
        MyPoints(3).X = SharedState.PLeft + 35
        MyPoints(3).Y = SharedState.PTop + 104
        MyPoints(4).X = SharedState.PLeft + 145
        MyPoints(4).Y = SharedState.PTop + 104
        g.DrawLine(pen, MyPoints(1).X, MyPoints(1).Y, MyPoints(2).X, MyPoints(2).Y)


        '市町村の様式中段
        FontHeightM = 10.5
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeightM, System.Drawing.FontStyle.Regular)
        _currentText = Messages.knx  '市町村名
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 40
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(73)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 65
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(34)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 79.5
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        _currentText = Messages.kdg    '（所在地
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 87
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(35)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 98.5
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = Messages.kdh     '     ～
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 106
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(36)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 117.5
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = Messages.kdi
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 125
        MyY = SharedState.PTop + 100 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        ' Second rule at PTop + 104, separating the municipality row from the free-item row.
        pen.Width = 0.1
        MyPoints(1).X = SharedState.PLeft + 35
        MyPoints(1).Y = SharedState.PTop + 104
        MyPoints(2).X = SharedState.PLeft + 145
        MyPoints(2).Y = SharedState.PTop + 104
        MyPoints(3).X = SharedState.PLeft + 35
        MyPoints(3).Y = SharedState.PTop + 114
        MyPoints(4).X = SharedState.PLeft + 145
        MyPoints(4).Y = SharedState.PTop + 114
        g.DrawLine(pen, MyPoints(1).X, MyPoints(1).Y, MyPoints(2).X, MyPoints(2).Y)

        '市町村の様式下段
        _currentText = Messages.kdf  'フリー項目
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 40
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(72)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 65
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(0)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 79.5
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = Messages.kdg    '（所在地
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 87
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(1)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 98.5
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = Messages.kdh
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 106
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = SharedState.SyvovanSyosiki(2)
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 117.5
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        _currentText = Messages.kdi
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        MyX = SharedState.PLeft + 125
        MyY = SharedState.PTop + 110 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

        ' Last rule at PTop + 114 closes the three-row block.
        MyPoints(1).X = SharedState.PLeft + 35
        MyPoints(1).Y = SharedState.PTop + 114
        MyPoints(2).X = SharedState.PLeft + 145
        MyPoints(2).Y = SharedState.PTop + 114
        MyPoints(3).X = SharedState.PLeft + 35
        MyPoints(3).Y = SharedState.PTop + 124
        MyPoints(4).X = SharedState.PLeft + 145
        MyPoints(4).Y = SharedState.PTop + 124
        g.DrawLine(pen, MyPoints(1).X, MyPoints(1).Y, MyPoints(2).X, MyPoints(2).Y)

        FontHeightM = 10.5
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, FontHeightM, System.Drawing.FontStyle.Regular)
        ' The optional list starts from a base of 194 mm. Each non-empty Komoku entry first
        ' advances 6 mm, so the first row shown sits at PTop + 200. Rows are top-aligned at
        ' _currentY rather than centred, and the final position stays in _currentY after return.
        _currentY = 194
        ' Entries print in the order 1, 2, 6, 3, 7, 4, 5, with labels at PLeft + 50 and values at
        ' PLeft + 75. An empty entry takes no space, so later rows move up. These rows are
        ' measured with a 1000 mm layout width, and the size does not affect their placement.
        If SharedState.Komoku(1) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.kdo
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

            _currentText = SharedState.Komoku(1)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)


        End If
        If SharedState.Komoku(2) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.juc
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)

            _currentText = SharedState.Komoku(2)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            ' Komoku(10) is a second line for entry 2, printed only when entry 2 is shown, with a
            ' tighter 4 mm step and no label. If entries 1, 2 and 10 are filled, rows fall at 200,
            ' 206 and 210, and a following entry 6 lands at 216.
            If SharedState.Komoku(10) <> "" Then
                _currentY = _currentY + 4
                _currentText = SharedState.Komoku(10)
                MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
                MyX = SharedState.PLeft + 75
                MyY = SharedState.PTop + _currentY
                g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            End If
        End If
        If SharedState.Komoku(6) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.knz
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = SharedState.Komoku(6)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If
        If SharedState.Komoku(3) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.koa
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = SharedState.Komoku(3)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            ' Komoku(11) continues entry 3 in the same way that Komoku(10) continues entry 2.
            If SharedState.Komoku(11) <> "" Then
                _currentY = _currentY + 4
                _currentText = SharedState.Komoku(11)
                MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
                MyX = SharedState.PLeft + 75
                MyY = SharedState.PTop + _currentY
                g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            End If
        End If
        If SharedState.Komoku(7) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.kob
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = SharedState.Komoku(7)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If
        If SharedState.Komoku(4) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.koc
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = SharedState.Komoku(4)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If
        If SharedState.Komoku(5) <> "" Then
            _currentY = _currentY + 6
            _currentText = Messages.kdq
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 50
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
            _currentText = SharedState.Komoku(5)
            MySize = g.MeasureString(_currentText, MyFont, 1000, MyStringFormat)
            MyX = SharedState.PLeft + 75
            MyY = SharedState.PTop + _currentY
            g.DrawString(_currentText, MyFont, Brushes.Black, MyX, MyY)
        End If

        ' Normal path: the drawing objects are released and the method leaves before the handler
        ' below can run.
        MyFont.Dispose()
        pen.Dispose()
        MyStringFormat.Dispose()
        Exit Sub
' Error path: prints a 72 pt bold message in silver over whatever was drawn before the failure. It
' uses the font family from Messages.ә rather than SharedState.InsatuFont. MyFont can still be
' Nothing if the first Font creation failed, hence the check before disposing it.
PRHN1:
        FontHeight = 72
        If MyFont IsNot Nothing Then MyFont.Dispose()
        MyFont = New Font(Messages.ә, FontHeight, System.Drawing.FontStyle.Bold)
        _currentText = Messages.iqx
        MySize = g.MeasureString(_currentText, MyFont, 5000, MyStringFormat)
        ' The message is centred on 105 mm from the page origin without adding PLeft, so a 60 mm
        ' wide message starts at 75 mm; vertically it is centred on PTop + 140.
        MyX = 105 - (MySize.Width \ 2)
        MyY = SharedState.PTop + 140 - (MySize.Height \ 2)
        g.DrawString(_currentText, MyFont, Brushes.Silver, MyX, MyY)
        MyFont.Dispose()
        If pen IsNot Nothing Then pen.Dispose()
        If MyStringFormat IsNot Nothing Then MyStringFormat.Dispose()

    End Sub


End Class
End Namespace
