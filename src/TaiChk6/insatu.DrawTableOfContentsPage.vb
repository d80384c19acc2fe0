' Draws the report's table-of-contents page onto a Graphics surface measured in millimetres. It
' draws a version header, a title, and one row for each selected report section with that
' section's starting page number. The page numbers come from a running counter that starts at 1.
' Each checked section adds the number of pages it is expected to take, worked out from checkboxes
' on this form and on maincad and from building data in SharedState. Along the way the code writes
' SharedState.PLeft, PTop and AxisDisplay, the fields _currentY, _currentText and _startPage, the
' items of ListBox1, and the junction tables rebuilt by BuildJunctionTables, and later code sees
' the values left there. Sections are listed and counted in one fixed order, so each row's number
' depends on every checked row above it.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything drawn here is placed in millimetres relative to SharedState.PLeft and PTop, which
    ''' this method sets first. The title is centred over a 180 mm content width, and page numbers
    ''' are right-aligned 150 mm right of the left margin.
    ''' </summary>
    Private Sub DrawTableOfContentsPage(ByVal g As Graphics)
        Dim 式() As Single, PenA As Pen, PenB As SolidBrush
        Dim J1, J2, I2, i, S1, S2 As Integer 'カウンタ変数
        Dim aaa, ccc, ddd, eee As Integer
        Dim bbb As Single
        ' p1 is the number of rows per page used below to turn the three KabeTeigen counts into
        ' page counts.
        Const p1 As Integer = 15
        Dim PenNum As Single

        PenA = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        PenB = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        PenNum = 600
        Dim XMOJI As Font = New System.Drawing.Font(SharedState.InsatuFont, PenNum, System.Drawing.FontStyle.Regular) 'フォント設定

        Dim X1, Y1 As Single

        Dim SIZ As SizeF  '文字列のサイズを調べる
        Dim SFORMAT As New System.Drawing.StringFormat
        ReDim 式(4)

        J1 = 0
        J2 = 0
        I2 = 0
        ddd = 0
        S1 = 0
        S2 = 0
        ' With this unit all coordinates, offsets and MeasureString results below are millimetres.
        g.PageUnit = Drawing.GraphicsUnit.Millimeter
        ' A left offset of 5 or less is subtracted from a base of 20, so an offset of 3 gives
        ' PLeft 17. Any larger offset fixes the margin at 15.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        ' Same rule for the top with a base of 15: an offset of 2 gives PTop 13, and anything over
        ' 5 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' When page numbers are centred at the bottom the whole page shifts 4 mm left, so PLeft 17
        ' becomes 13.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim YY As String = ""
        ' Mid(…, 5) keeps the version text from its fifth character onward.
        YY = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so those cases use the header form
        ' without _versionPrefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & YY & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & YY & SharedState.VERSIONSUB & Messages.iky()
        End If
        ' The font is replaced several times, and each old instance is disposed before its
        ' replacement is created.
        XMOJI.Dispose()
        PenNum = 8
        ' The header's font family depends on whether the configured print font equals
        ' Messages.ә(). Either way the header is drawn at 8 points, 10 mm above the top margin.
        If SharedState.InsatuFont = Messages.ә() Then
            XMOJI = New System.Drawing.Font(Messages.hqg(), PenNum, System.Drawing.FontStyle.Regular) 'フォント設定
        Else
            XMOJI = New System.Drawing.Font(Messages.idx(), PenNum, System.Drawing.FontStyle.Regular) 'フォント設定
        End If
        X1 = SharedState.PLeft
        Y1 = SharedState.PTop - 10
        g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
        XMOJI.Dispose()
        ' The second line uses the configured print font at the same 8 points, 7 mm above the top
        ' margin, which is 3 mm below the header.
        XMOJI = New System.Drawing.Font(SharedState.InsatuFont, PenNum, System.Drawing.FontStyle.Regular) 'フォント設定
        ' SindanNaiyoChk picks one of six suffixes placed after the common prefix and
        ' EhimeSyosiki(3). A value outside 0 to 5 matches no branch and leaves _currentText
        ' holding the header text built above, which is then drawn again.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilb()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilc()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ild()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ile()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilf()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilg()
        End If

        X1 = SharedState.PLeft

        Y1 = SharedState.PTop - 7
        g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)

        ' _currentY is the vertical centre of the next row. It starts 15 mm below the top margin
        ' and is moved a further 20 mm down before the first section row.
        _currentY = SharedState.PTop + 15
        XMOJI.Dispose()
        PenNum = 14
        XMOJI = New System.Drawing.Font(SharedState.InsatuFont, PenNum, System.Drawing.FontStyle.Regular) 'フォント設定
        _currentText = Messages.imt()
        ' The title is centred over 180 mm: a measured width of 60 gives X = PLeft + 60. Its
        ' vertical centre sits on PTop.
        SIZ = g.MeasureString(_currentText, XMOJI, 1000, SFORMAT)
        X1 = SharedState.PLeft + Math.Round((180 - SIZ.Width) / 2, 0)
        Y1 = SharedState.PTop - Math.Round(SIZ.Height / 2, 0)
        g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)


        ' aaa is the running page number, holding the first page of the next section. It starts at
        ' 1, and each checked section below adds the pages it is expected to take.
        aaa = 1
        XMOJI.Dispose()
        PenNum = 10
        XMOJI = New System.Drawing.Font(SharedState.InsatuFont, PenNum, System.Drawing.FontStyle.Regular) 'フォント設定
        ' The first section row is therefore centred at PTop + 35 mm, and each drawn row adds 10
        ' mm.
        _currentY = _currentY + 20
        ' Every section row follows one pattern. The height of Messages.imu() is measured so that
        ' all rows share one line height for vertical centring. The label is drawn 40 mm right of
        ' the margin. The page number is padded to ten characters and placed so its right edge
        ' ends 150 mm right of the margin.
        If Check総合評価.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.imv()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            ' Assigning the Integer to the String field gives its decimal text, and Space(10 -
            ' Len) left-pads it, so 7 becomes nine spaces followed by 7.
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            ' _startPage keeps the start page of the section listed most recently; after the
            ' method it holds the start page of the last checked section.
            _startPage = aaa
            aaa = aaa + 1
            ' The overall evaluation takes one page, or three pages when TaiShindan is 2.
            If SharedState.TaiShindan = 2 Then
                aaa = aaa + 2
            End If
            _currentY = _currentY + 10
        End If

        ' This row is listed only if at least one of the A and B sub-options is checked, and each
        ' checked sub-option adds one page.
        If Check建物概要調査.Checked = True And (Check建物概要調査Ａ.Checked = True Or Check建物概要調査Ｂ.Checked = True) Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.imw()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            If Check建物概要調査Ａ.Checked = True Then
                aaa = aaa + 1
            End If
            If Check建物概要調査Ｂ.Checked = True Then
                aaa = aaa + 1
            End If
            _currentY = _currentY + 10
        End If

        If Check聞取調査.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.imx()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check伝統老朽度.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.imy()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check平面図.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.imz()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' Kaidate + 1 is used throughout as the number of floors, so options that add Kaidate
            ' + 1 give one page per floor: a three-floor building (Kaidate 2) gets three pages.
            If Check平面１階.Checked = True Then
                aaa = aaa + 1
            End If
            If Check平面２階.Checked = True Then
                aaa = aaa + 1
            End If
            If Check平面３階.Checked = True Then
                aaa = aaa + 1
            End If
            If Check平面改修.Checked = True Then
                ' The 改修, 接合 and 劣化 options each add one page per floor, while the 1階, 2階, 3階 and
                ' 基礎 options add one page each.
                aaa = aaa + SharedState.Kaidate + 1
            End If
            If Check平面基礎.Checked = True Then
                aaa = aaa + 1
            End If
            If Check平面接合.Checked = True Then
                aaa = aaa + SharedState.Kaidate + 1
            End If
            If Check平面劣化.Checked = True Then
                aaa = aaa + SharedState.Kaidate + 1
            End If
            ' One extra page is added for each existing floor whose 構造横階高 exceeds 3.2. Floors
            ' above Kaidate + 1 are not tested, so Kaidate 1 looks at floors 1 and 2 only.
            If Check平面壁高さ.Checked = True Then
                If SharedState.Kaidate = 0 And SharedState.構造横階高(1) > 3.2 Then
                    aaa = aaa + 1
                End If
                If SharedState.Kaidate = 1 And SharedState.構造横階高(1) > 3.2 Then
                    aaa = aaa + 1
                End If
                If SharedState.Kaidate = 1 And SharedState.構造横階高(2) > 3.2 Then
                    aaa = aaa + 1
                End If
                If SharedState.Kaidate = 2 And SharedState.構造横階高(1) > 3.2 Then
                    aaa = aaa + 1
                End If
                If SharedState.Kaidate = 2 And SharedState.構造横階高(2) > 3.2 Then
                    aaa = aaa + 1
                End If
                If SharedState.Kaidate = 2 And SharedState.構造横階高(3) > 3.2 Then
                    aaa = aaa + 1
                End If
            End If

            ' The line diagram takes 2 × (Kaidate + 1) + 1 pages: 3, 5 or 7 for one to three
            ' floors. Any other Kaidate value adds nothing.
            If Check面積壁長ライン図.Checked = True Then
                If SharedState.Kaidate = 0 Then
                    aaa = aaa + 3
                End If
                If SharedState.Kaidate = 1 Then
                    aaa = aaa + 5
                End If
                If SharedState.Kaidate = 2 Then
                    aaa = aaa + 7
                End If
            End If

            If Check平面外内壁高.Checked = True Then
                aaa = aaa + SharedState.Kaidate + 1
            End If

            _currentY = _currentY + 10
        End If

        If Check水平構面.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.ina()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' One page is added per checked floor, plus one fixed page for the section: floors 1
            ' and 2 checked gives 3 pages.
            If Check水平構１階.Checked = True Then
                aaa = aaa + 1
            End If
            If Check水平構２階.Checked = True Then
                aaa = aaa + 1
            End If
            If Check水平構３階.Checked = True Then
                aaa = aaa + 1
            End If

            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check建物概要.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inb()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        ' This row is listed only when a sub-option is checked, and each sub-option can add zero
        ' to two pages.
        If Check壁仕様一覧.Checked = True And (Check壁仕様１.Checked = True Or Check壁仕様２.Checked = True) Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inc()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' KabeYoso rows 0–9 and rows 10–19 form two blocks, and a block adds a page when any
            ' of its rows has column 6 above 0. The first loop sets eee to 1 and the second adds
            ' 1. So both blocks filled gives 2 pages, and only the second block filled gives 1.
            eee = 0
            If Check壁仕様１.Checked = True Then
                For ii = 0 To 9
                    If Val(SharedState.KabeYoso(ii, 6)) > 0 Then
                        eee = 1
                        Exit For
                    End If
                Next
                For ii = 10 To 19
                    If Val(SharedState.KabeYoso(ii, 6)) > 0 Then
                        eee = eee + 1
                        Exit For
                    End If
                Next
                aaa = aaa + eee
            End If

            ' eee is reset, then the same test runs on blocks 20–29 and 30–39 for the second
            ' sub-option.
            eee = 0
            If Check壁仕様２.Checked = True Then
                For ii = 20 To 29
                    If Val(SharedState.KabeYoso(ii, 6)) > 0 Then
                        eee = 1
                        Exit For
                    End If
                Next
                For ii = 30 To 39
                    If Val(SharedState.KabeYoso(ii, 6)) > 0 Then
                        eee = eee + 1
                        Exit For
                    End If
                Next
                aaa = aaa + eee
            End If

            _currentY = _currentY + 10
        End If

        If Check床面積.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.ind()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' A single floor takes one page. For two floors, the sum of YukaMaisu for floors 1 and
            ' 2, times 3, plus 139, must not exceed 270 to fit on one page: a sum of 43 gives 268
            ' and one page, while 44 gives 271 and two pages.
            If SharedState.Kaidate = 0 Then
                aaa = aaa + 1
            ElseIf SharedState.Kaidate = 1 Then
                If (Val(SharedState.YukaMaisu(1)) + Val(SharedState.YukaMaisu(2))) * 3 + 139 <= 270 Then
                    aaa = aaa + 1
                Else
                    aaa = aaa + 2
                End If
            ElseIf SharedState.Kaidate = 2 Then
                ' With three floors the same test uses floors 2 and 3, and one more page is always
                ' added.
                If (Val(SharedState.YukaMaisu(2)) + Val(SharedState.YukaMaisu(3))) * 3 + 139 <= 270 Then
                    aaa = aaa + 1
                Else
                    aaa = aaa + 2
                End If
                aaa = aaa + 1
            End If
            _currentY = _currentY + 10
        End If

        If Check耐力要素.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.ine()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' Each positive KabeTeigen count becomes ceil(count / 15) pages. Fix(count / p1 +
            ' 0.99) achieves this because whole counts never leave a fraction below 1/15: 15 gives
            ' 1.99, so 1 page; 16 gives 2.06, so 2; 30 gives 2.99, so 2.
            If SharedState.KabeTeigen1Count > 0 Or SharedState.KabeTeigen2Count > 0 Or SharedState.KabeTeigen3Count > 0 Then
                ddd = 0
                If SharedState.KabeTeigen1Count > 0 Then
                    ddd = Fix(SharedState.KabeTeigen1Count / p1 + 0.99)
                End If
                If SharedState.KabeTeigen2Count > 0 Then
                    ddd = ddd + Fix(SharedState.KabeTeigen2Count / p1 + 0.99)
                End If
                If SharedState.KabeTeigen3Count > 0 Then
                    ddd = ddd + Fix(SharedState.KabeTeigen3Count / p1 + 0.99)
                End If
                aaa = aaa + ddd
            End If

            ' When TaiShindan is 2, each checked floor adds 4 pages. TairyokuKeisan 1 adds one
            ' more page, and TairyokuKeisan 11 adds one for a single floor or two otherwise.
            If SharedState.TaiShindan = 2 Then
                If Check耐力要１階.Checked = True Then
                    aaa = aaa + 4
                End If
                If Check耐力要２階.Checked = True Then
                    aaa = aaa + 4
                End If
                If Check耐力要３階.Checked = True Then
                    aaa = aaa + 4
                End If
                If SharedState.TairyokuKeisan = 1 Then
                    aaa = aaa + 1
                ElseIf SharedState.TairyokuKeisan = 11 Then
                    If SharedState.Kaidate = 0 Then
                        aaa = aaa + 1
                    Else
                        aaa = aaa + 2
                    End If
                End If

                ' For each floor from 1 to Kaidate + 1, an X or Y KabeMaisuData count above 67
                ' adds two pages for that direction; a count of 67 or less adds nothing.
                For i = 1 To SharedState.Kaidate + 1
                    If SharedState.KabeMaisuDataX(i) <= 67 Then
                    Else
                        aaa = aaa + 2
                    End If
                    If SharedState.KabeMaisuDataY(i) <= 67 Then
                    Else
                        aaa = aaa + 2
                    End If
                Next

            Else
                ' Otherwise, checked floors add 2 pages each only when TairyokuKeisan is 2 or 22.
                ' The overflow threshold per direction drops to 50, and each overflow adds one
                ' page.
                If SharedState.TairyokuKeisan = 2 Or SharedState.TairyokuKeisan = 22 Then
                    If Check耐力要１階.Checked = True Then
                        aaa = aaa + 2
                    End If
                    If Check耐力要２階.Checked = True Then
                        aaa = aaa + 2
                    End If
                    If Check耐力要３階.Checked = True Then
                        aaa = aaa + 2
                    End If
                End If

                For i = 1 To SharedState.Kaidate + 1
                    If SharedState.KabeMaisuDataX(i) <= 50 Then
                    Else
                        aaa = aaa + 1
                    End If
                    If SharedState.KabeMaisuDataY(i) <= 50 Then
                    Else
                        aaa = aaa + 1
                    End If
                Next
            End If

            ' Each checked 非木造割増 option on maincad removes pages: 2 per option when TaiShindan is
            ' 1, 4 when it is 2, and none for other values.
            If SharedState.TaiShindan = 1 Then
                If maincad.Check非木造割増1.Checked = True Then
                    aaa = aaa - 2
                End If
                If maincad.Check非木造割増2.Checked = True Then
                    aaa = aaa - 2
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                If maincad.Check非木造割増1.Checked = True Then
                    aaa = aaa - 4
                End If
                If maincad.Check非木造割増2.Checked = True Then
                    aaa = aaa - 4
                End If
            End If

            ' For TaiShindan 2, each floor whose X or Y count is 24 or less loses one page per
            ' direction. The GoTo jumps skip floors that do not exist, so Kaidate 0 checks floor 1
            ' only.
            If SharedState.TaiShindan = 2 Then
                If SharedState.KabeMaisuDataX(1) <= 24 Then
                    aaa = aaa - 1
                End If
                If SharedState.KabeMaisuDataY(1) <= 24 Then
                    aaa = aaa - 1
                End If
                If SharedState.Kaidate = 0 Then
                    GoTo NEXTSORIKYO
                End If
                If SharedState.KabeMaisuDataX(2) <= 24 Then
                    aaa = aaa - 1
                End If
                If SharedState.KabeMaisuDataY(2) <= 24 Then
                    aaa = aaa - 1
                End If
                If SharedState.Kaidate = 1 Then
                    GoTo NEXTSORIKYO
                End If
                If SharedState.KabeMaisuDataX(3) <= 24 Then
                    aaa = aaa - 1
                End If
                If SharedState.KabeMaisuDataY(3) <= 24 Then
                    aaa = aaa - 1
                End If
            End If

' The normal path and both early jumps all land here, so the row spacing is applied once.
NEXTSORIKYO:
            _currentY = _currentY + 10
        End If

        If Check劣化度低減.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inf()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check必要保有耐力.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            ' The label depends on TaiShindan and HokokusyoBango, or on TairyokuKeisan when
            ' TaiShindan is not 1. Whichever label is used, the section takes one page.
            If SharedState.TaiShindan = 1 Then
                If SharedState.HokokusyoBango = 2 Then
                    _currentText = Messages.ing()
                Else
                    _currentText = Messages.inh()
                End If
            ElseIf SharedState.TairyokuKeisan = 1 Then
                _currentText = Messages.inh()
            Else
                _currentText = Messages.ini()
            End If
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check注意事項.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inj()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            aaa = aaa + 1
            _currentY = _currentY + 10
        End If

        If Check軸組Ｘ方向.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.ink()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' bbb counts pages for the X-direction frame section. SharedState.AxisDisplay is set
            ' to 1 and keeps that value for other code after this method.
            bbb = 0
            SharedState.AxisDisplay = 1  '軸方向
            ccc = 0
            '通し系を求める
            For J1 = 1 To SharedState.SinCount
                ' This loop finds the smallest group number in column 9 among SinData rows whose
                ' column 0 is 2 and column 7 is 2. ccc stays 0 when no row matches.
                If SharedState.SinData(J1, 0) = 2 And SharedState.SinData(J1, 7) = 2 Then
                    If ccc = 0 Then
                        ccc = SharedState.SinData(J1, 9)
                    Else
                        If ccc > SharedState.SinData(J1, 9) Then
                            ccc = SharedState.SinData(J1, 9)
                        End If
                    End If
                End If
            Next
' Each pass through LABELX handles one group ccc. ListBox1 serves as a set of distinct positions,
' and its items are replaced on every pass.
LABELX:
            ListBox1.Items.Clear()

            ' For each SinData row of the current group, CadData rows of type 4, 41 or 6 whose
            ' column 2 lies within SakuzuGosa of the row's column 2 contribute their column 1.
            ' Types 4 and 41 also contribute column 3 when their column 4 matches. A position is
            ' added only if no stored position lies within SakuzuGosa of it.
            For J1 = 1 To SharedState.SinCount
                If SharedState.AxisDisplay = 1 And SharedState.SinData(J1, 0) = 2 And SharedState.SinData(J1, 9) = ccc Then
                    For J2 = 1 To SharedState.LineCount
                        If SharedState.CadData(J2, 0) = 4 Or SharedState.CadData(J2, 0) = 41 Or SharedState.CadData(J2, 0) = 6 Then

                            If SharedState.CadData(J2, 2) >= SharedState.SinData(J1, 2) - SharedState.SakuzuGosa And SharedState.CadData(J2, 2) <= SharedState.SinData(J1, 2) + SharedState.SakuzuGosa Then
                                eee = 0
                                For I2 = 0 To ListBox1.Items.Count - 1
                                    ' Items are stored as value × 10 + 500000 and decoded by the
                                    ' inverse, so 123.4 is stored as 501234 and -100 as 499000.
                                    If (Val(ListBox1.Items(I2).ToString) - 500000) / 10 >= SharedState.CadData(J2, 1) - SharedState.SakuzuGosa And (Val(ListBox1.Items(I2).ToString) - 500000) / 10 <= SharedState.CadData(J2, 1) + SharedState.SakuzuGosa Then
                                        eee = 1
                                    End If
                                Next
                                If eee = 0 Then
                                    ' The number is stored as an object and read back through Val
                                    ' of its ToString text in the comparison loops.
                                    ListBox1.Items.Add(SharedState.CadData(J2, 1) * 10 + 500000)
                                End If
                            End If
                            If (SharedState.CadData(J2, 0) = 4 Or SharedState.CadData(J2, 0) = 41) And SharedState.CadData(J2, 4) >= SharedState.SinData(J1, 2) - SharedState.SakuzuGosa And SharedState.CadData(J2, 4) <= SharedState.SinData(J1, 2) + SharedState.SakuzuGosa Then
                                eee = 0
                                For I2 = 0 To ListBox1.Items.Count - 1
                                    If (Val(ListBox1.Items(I2).ToString) - 500000) / 10 >= SharedState.CadData(J2, 3) - SharedState.SakuzuGosa And (Val(ListBox1.Items(I2).ToString) - 500000) / 10 <= SharedState.CadData(J2, 3) + SharedState.SakuzuGosa Then
                                        eee = 1
                                    End If
                                Next
                                If eee = 0 Then
                                    ListBox1.Items.Add(SharedState.CadData(J2, 3) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' A group with fewer than 26 distinct positions fills one page, otherwise two.
            If ListBox1.Items.Count < 26 Then
                bbb = bbb + 1
            Else
                bbb = bbb + 2
            End If
            ' The search moves upward from ccc + 1 for the next group number present among
            ' qualifying rows and restarts at LABELX with it. When none is found the loop ends,
            ' and group numbers above SinCount are never searched.
            If SharedState.AxisDisplay = 1 And ccc < SharedState.SinCount Then
                eee = 0
                For J1 = 1 To SharedState.SinCount - ccc
                    For i = 1 To SharedState.SinCount
                        If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 And ccc + J1 = SharedState.SinData(i, 9) Then
                            ccc = SharedState.SinData(i, 9)
                            GoTo LABELX
                        End If
                    Next i
                Next
            End If

            ' With _cachedFeedSetting 1 the page count is halved and rounded up: 3 gives Fix(2.0)
            ' = 2, 4 gives Fix(2.5) = 2, and 5 gives 3.
            If _cachedFeedSetting = 1 Then
                bbb = Fix(bbb / 2 + 0.5)
            End If
            aaa = aaa + bbb
            _currentY = _currentY + 10
        End If

        If Check軸組Ｙ方向.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inl()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            bbb = 0
            ' This mirrors the X section for the Y direction. Rows whose column 0 is 1 are
            ' grouped, CadData column 1 is matched against SinData column 1, and column 2 is
            ' collected. Types 4 and 41 also match column 3 and collect column 4. AxisDisplay is
            ' left at 2.
            SharedState.AxisDisplay = 2
            ccc = 0
            '通し系数求める
            For J1 = 1 To SharedState.SinCount
                If SharedState.SinData(J1, 0) = 1 And SharedState.SinData(J1, 7) = 2 Then
                    If ccc = 0 Then
                        ccc = SharedState.SinData(J1, 9)
                    Else
                        If ccc > SharedState.SinData(J1, 9) Then
                            ccc = SharedState.SinData(J1, 9)
                        End If
                    End If
                End If
            Next J1
LABELY:
            ListBox1.Items.Clear()

            For J1 = 1 To SharedState.SinCount
                If SharedState.AxisDisplay = 2 And SharedState.SinData(J1, 0) = 1 And SharedState.SinData(J1, 9) = ccc Then
                    For J2 = 1 To SharedState.LineCount
                        If SharedState.CadData(J2, 0) = 4 Or SharedState.CadData(J2, 0) = 41 Or SharedState.CadData(J2, 0) = 6 Then
                            If SharedState.CadData(J2, 1) >= SharedState.SinData(J1, 1) - SharedState.SakuzuGosa And SharedState.CadData(J2, 1) <= SharedState.SinData(J1, 1) + SharedState.SakuzuGosa Then
                                eee = 0
                                For I2 = 0 To ListBox1.Items.Count - 1
                                    If (Val(ListBox1.Items(I2).ToString) - 500000) / 10 >= SharedState.CadData(J2, 2) - SharedState.SakuzuGosa And (Val(ListBox1.Items(I2).ToString) - 500000) / 10 <= SharedState.CadData(J2, 2) + SharedState.SakuzuGosa Then
                                        eee = 1
                                    End If
                                Next
                                If eee = 0 Then
                                    ListBox1.Items.Add(SharedState.CadData(J2, 2) * 10 + 500000)
                                End If
                            End If
                            If (SharedState.CadData(J2, 0) = 4 Or SharedState.CadData(J2, 0) = 41) And SharedState.CadData(J2, 3) >= SharedState.SinData(J1, 1) - SharedState.SakuzuGosa And SharedState.CadData(J2, 3) <= SharedState.SinData(J1, 1) + SharedState.SakuzuGosa Then
                                eee = 0
                                For I2 = 0 To ListBox1.Items.Count - 1
                                    If (Val(ListBox1.Items(I2).ToString) - 500000) / 10 >= SharedState.CadData(J2, 4) - SharedState.SakuzuGosa And (Val(ListBox1.Items(I2).ToString) - 500000) / 10 <= SharedState.CadData(J2, 4) + SharedState.SakuzuGosa Then
                                        eee = 1
                                    End If
                                Next
                                If eee = 0 Then
                                    ListBox1.Items.Add(SharedState.CadData(J2, 4) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            If ListBox1.Items.Count < 26 Then
                bbb = bbb + 1
            Else
                bbb = bbb + 2
            End If
            ' The same upward search runs over Y groups, jumping back to LABELY for each next
            ' group; the pages are then halved when _cachedFeedSetting is 1.
            If SharedState.AxisDisplay = 2 And ccc < SharedState.SinCount Then
                For J1 = 1 To SharedState.SinCount - ccc
                    For i = 1 To SharedState.SinCount
                        If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 And ccc + J1 = SharedState.SinData(i, 9) Then
                            ccc = SharedState.SinData(i, 9)
                            GoTo LABELY
                        End If
                    Next i
                Next
            End If

            If _cachedFeedSetting = 1 Then
                bbb = Fix(bbb / 2 + 0.5)
            End If
            aaa = aaa + bbb
            _currentY = _currentY + 10
        End If

        If Check軸組斜め方向.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inm()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            ' The diagonal section takes one page per NanameSinCount entry, halved and rounded up
            ' when _cachedFeedSetting is 1, plus one fixed page.
            If _cachedFeedSetting = 1 Then
                bbb = Fix(SharedState.NanameSinCount / 2 + 0.5)
            Else
                bbb = SharedState.NanameSinCount
            End If
            aaa = aaa + bbb + 1
            _currentY = _currentY + 10
        End If

        ' This row is listed when at least one of the hardware table and hardware plan options is
        ' checked.
        If CheckＮ値一覧.Checked = True And (Check金物一覧表.Checked = True Or Check平面図金物.Checked = True) Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.inn()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            If Check金物一覧表.Checked = True Then
                ' YTori and XTori are saved before the tables are cleared and rebuilt, then
                ' written back afterwards, so their values after this block match those before it.
                S1 = SharedState.YTori
                S2 = SharedState.XTori

                ' Indices 0 to 52 in both dimensions of the nine result tables are cleared, so
                ' BuildJunctionTables starts from empty strings.
                For J1 = 0 To 52
                    For J2 = 0 To 52
                        SharedState.SetugoKekka1(J1, J2) = ""
                        SharedState.SetugoKekka2(J1, J2) = ""
                        SharedState.Table3Result1(J1, J2) = ""
                        SharedState.Table3Result2(J1, J2) = ""
                        SharedState.ToshiHasira(J1, J2) = ""
                        SharedState.SumiHashira1(J1, J2) = ""
                        SharedState.SumiHashira2(J1, J2) = ""
                        SharedState.SetugoSiyo1(J1, J2) = ""
                        SharedState.SetugoSiyo2(J1, J2) = ""
                    Next
                Next
                BuildJunctionTables()
                SharedState.YTori = S1
                SharedState.XTori = S2
                ' A HyoList1Count below 26 means one page per floor, otherwise two per floor:
                ' Kaidate 1 with 30 entries adds 4 pages.
                If SharedState.HyoList1Count < 26 Then
                    aaa = aaa + SharedState.Kaidate + 1
                Else
                    aaa = aaa + (SharedState.Kaidate + 1) * 2
                End If
            End If
            ' The hardware plan adds one page per floor.
            If Check平面図金物.Checked = True Then
                aaa = aaa + SharedState.Kaidate + 1
            End If
            _currentY = _currentY + 10
        End If

        ' This is the final row. Its page number is drawn and recorded in _startPage, and aaa is
        ' not used after it.
        If Check補足説明.Checked = True Then
            _currentText = Messages.imu()
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            _currentText = Messages.ino()
            X1 = SharedState.PLeft + 40
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _currentText = aaa
            _currentText = Space(10 - Len(_currentText)) & _currentText
            SIZ = g.MeasureString(_currentText, XMOJI, 2000, SFORMAT)
            X1 = SharedState.PLeft + 150 - Math.Round(SIZ.Width, 0)
            Y1 = _currentY - Math.Round(SIZ.Height / 2, 0)
            g.DrawString(_currentText, XMOJI, Brushes.Black, X1, Y1)
            _startPage = aaa
            _currentY = _currentY + 10
        End If

        ' The font, pen, brush and string format are released here, while ListBox1, SharedState
        ' and the _ fields keep what was written to them.
        XMOJI.Dispose()
        PenA.Dispose()
        PenB.Dispose()
        SFORMAT.Dispose()
    End Sub
End Class
End Namespace
