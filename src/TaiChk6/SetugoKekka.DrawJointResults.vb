' Draws a result sheet into a new bitmap that replaces PictureBox1's image, working down the
' picture with the running offset tate_sijyou so each block starts below the one before. Heading
' lines come first. Cell markings follow on a grid of 40 by 34 pixel cells. Next comes a table of
' axis labels, cell text and two-decimal values, whose rows and columns land exactly on those
' marked cells, and last an eleven-column legend read from KanaITIRAN. FloorDisplay picks the
' first (0) or second (1) set of the parallel arrays SetugoKekka, SetugoSiyo and Table3Result, and
' the SetugoKekka values used are truncated in place before drawing.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments: its inputs are PictureBox1, Check接合, the maincad menu items and the
    ''' shared arrays and counters. HyoList1Count sets the number of table columns and HyoList2Count
    ''' the number of rows, while the marking passes always visit indices 1 to 50 in both directions
    ''' whatever the table size.
    ''' </summary>
    Private Sub DrawJointResults()

        '　接合結果のデータをグリッドに書き込み
        Dim hanni As Rectangle
        Dim ImgTable As Bitmap
        Dim himozuke_font As Font
        Dim MyGraphic As Graphics

        Dim tate_sijyou As Object

        Dim tate_sijyou_J As Object

        Dim J1 As String = ""
        Dim J2 As String = ""
        Dim Ken As String = ""

        Dim brush2 As SolidBrush
        Dim myPen As Pen

        Dim ht As Single
        Dim vt As Single

        Dim sf As StringFormat
        Dim mySize As SizeF

        Dim sin3j As Integer
        Dim sin3s As Integer

        Dim cd As Integer
        Dim kd As Integer
        Dim jd As Integer

        ' From here on any runtime error is skipped and execution resumes at the next statement,
        ' so a failed lookup or draw call leaves that item out instead of ending the routine.
        On Error Resume Next

        ' brush2 fills the cells picked out when Kaidate is 1. himozuke_font is the heading font
        ' and is swapped for SousaIcoFont before the table is drawn.
        myPen = New Pen(ColorTranslator.FromOle(RGB(55, 208, 255)))
        brush2 = New SolidBrush(ColorTranslator.FromOle(RGB(255, 208, 255)))
        himozuke_font = New Font(My.Resources.Tanjun, 9, FontStyle.Regular)

        sf = New StringFormat

        ' A picture narrower or shorter than 10 pixels is left untouched: the routine returns
        ' before any bitmap is made.
        If PictureBox1.Width < 10 Then
            Exit Sub
        End If

        If PictureBox1.Height < 10 Then
            Exit Sub
        End If

        ' The new bitmap is assigned before the old image is disposed, so PictureBox1 never holds
        ' a disposed image. All later drawing goes through MyGraphic on this bitmap.
        ImgTable = New Bitmap(Me.PictureBox1.Width, Me.PictureBox1.Height)
        Dim oldImage As Image = PictureBox1.Image
        PictureBox1.Image = ImgTable
        If oldImage IsNot Nothing Then oldImage.Dispose()
        MyGraphic = Graphics.FromImage(PictureBox1.Image)
        MyGraphic.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        ' tate_sijyou is the y coordinate of the next item: the heading starts 7 pixels down and
        ' each extra heading line adds 14.
        tate_sijyou = 7

        If FloorDisplay = 0 Then
            If Kaidate = 0 Then
                J1 = My.Resources.Setugo272
            Else
                J1 = My.Resources.Setugo273
            End If

            mySize = MyGraphic.MeasureString(J1, himozuke_font, 10000, sf)
            ht = 17
            vt = tate_sijyou

            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

            sin3j = 0
            sin3s = 0
            ' Scans column 0 of CadData for rows 1 to LineCount: any 9 sets sin3j and any 8 sets
            ' sin3s, and the pair picks the second heading line. With LineCount 0 both flags stay
            ' 0.
            For kd = 1 To LineCount '下へ鉄筋が接合される場合---------------------------------------------------------
                If CadData(kd, 0) = 9 Then
                    sin3j = 1  '下へ鉄筋が接合される場合
                ElseIf CadData(kd, 0) = 8 Then
                    sin3s = 1  '上へ鉄筋が接合される場合
                End If
            Next kd
            ' Both flags set gives Setugo274 when Kaidate is 0 and Setugo275 when it is 1. Only 9
            ' found gives Setugo274, and only 8 found gives Setugo276.
            If sin3j = 1 And sin3s = 1 Then
                If Kaidate = 0 Then
                    J1 = My.Resources.Setugo274
                ElseIf Kaidate = 1 Then
                    J1 = My.Resources.Setugo275
                End If
            ElseIf sin3j = 1 And sin3s = 0 Then
                J1 = My.Resources.Setugo274
            ElseIf sin3j = 0 And sin3s = 1 Then
                J1 = My.Resources.Setugo276
            Else
                ' When neither code is present the second line is skipped and tate_sijyou is not
                ' advanced, so every later block starts 14 pixels higher than when the line is
                ' drawn.
                GoTo 診断表示B
            End If
            tate_sijyou = tate_sijyou + 14
            mySize = MyGraphic.MeasureString(J1, himozuke_font, 10000, sf)
            ht = 17
            vt = tate_sijyou
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

        ElseIf FloorDisplay = 1 Then
            ' The second floor setting uses one fixed first line and the same CadData scan. Here
            ' both flags set always give Setugo275, whatever Kaidate is.
            J1 = My.Resources.Setugo277
            mySize = MyGraphic.MeasureString(J1, himozuke_font, 10000, sf)
            ht = 17
            vt = tate_sijyou
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

            sin3j = 0
            sin3s = 0
            For kd = 1 To LineCount '下へ鉄筋が接合される場合---------------------------------------------------------
                If CadData(kd, 0) = 9 Then
                    sin3j = 1  '下へ鉄筋が接合される場合
                ElseIf CadData(kd, 0) = 8 Then
                    sin3s = 1  '上へ鉄筋が接合される場合
                End If
            Next kd
            If sin3j = 1 And sin3s = 1 Then
                J1 = My.Resources.Setugo275
            ElseIf sin3j = 1 And sin3s = 0 Then
                J1 = My.Resources.Setugo274
            ElseIf sin3j = 0 And sin3s = 1 Then
                J1 = My.Resources.Setugo276
            Else
                GoTo 診断表示B
            End If

            tate_sijyou = tate_sijyou + 14
            mySize = MyGraphic.MeasureString(J1, himozuke_font, 10000, sf)
            ht = 17
            vt = tate_sijyou
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

        End If
診断表示B:

        ''接合位置
        If Check接合.Checked = True Then
            ' With Check接合 ticked an extra heading line is drawn 14 pixels below the last one.
            tate_sijyou = tate_sijyou + 14
            J1 = My.Resources.Setugo278
            mySize = MyGraphic.MeasureString(J1, himozuke_font, 10000, sf)
            ht = 17
            vt = tate_sijyou
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

        End If

        ' This offset is fixed before the marking passes and reused unchanged as the table's top
        ' line, so marks and table cells share one origin. Cell (cd, kd) spans x from 50+(cd-1)*40
        ' to 50+cd*40 and y from tate_sijyou+20+(kd-1)*34 to tate_sijyou+20+kd*34. Example: with
        ' tate_sijyou 41, cell (1, 1) is x 50 to 90 and y 61 to 95.
        tate_sijyou = tate_sijyou + 20

        ''柱型の表示--------------------------------------------------------------------------------
        If Kaidate = 1 Then
            ' Only when Kaidate is 1: fills each cell whose ToshiHasira text equals Setugo279 with
            ' brush2. This happens before anything else is drawn there, so crosses and text stay
            ' on top.
            For cd = 1 To 50
                For kd = 1 To 50
                    Ken = ""
                    ' Val returns 0 for text with no leading number, so only such entries (or a
                    ' literal zero) are compared. An entry such as "12" leaves Ken empty and the
                    ' cell unfilled.
                    If Val(ToshiHasira(cd, kd)) = 0 Then
                        Ken = CStr(ToshiHasira(cd, kd))
                    End If

                    If Ken = My.Resources.Setugo279 Then
                        hanni.X = 50 + (cd - 1) * 40
                        hanni.Y = tate_sijyou + 20 + (kd - 1) * 34
                        hanni.Width = 40
                        hanni.Height = 34
                        MyGraphic.FillRectangle(brush2, hanni)
                    End If
                Next kd
            Next cd
        End If

        ''鉄筋の表示--------------------------------------------------------------------------------
        If FloorDisplay = 0 Then
            ' Draws a blue rectangle inside each cell whose SumiHashira1 (FloorDisplay 0) or
            ' SumiHashira2 (FloorDisplay 1) text equals Setugo279, using the same Val filter as
            ' the fill pass.
            For cd = 1 To 50
                For kd = 1 To 50
                    Ken = ""
                    If Val(SumiHashira1(cd, kd)) = 0 Then
                        Ken = CStr(SumiHashira1(cd, kd))
                    End If

                    If Ken = My.Resources.Setugo279 Then
                        myPen.Dispose()
                        myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                        ' The rectangle is inset from the cell by 4 pixels on the left, 3 on the
                        ' right and 2 at top and bottom. For cell (1, 1) with tate_sijyou 41 its
                        ' corners are (54, 63) and (87, 93), inside the cell (50, 61)-(90, 95).
                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 22 + (kd - 1) * 34, 47 + (cd) * 40, tate_sijyou + 22 + (kd - 1) * 34) ''横
                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 18 + (kd) * 34, 47 + (cd) * 40, tate_sijyou + 18 + (kd) * 34)

                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 22 + (kd - 1) * 34, 54 + (cd - 1) * 40, tate_sijyou + 18 + (kd) * 34) '縦
                        MyGraphic.DrawLine(myPen, 47 + (cd) * 40, tate_sijyou + 22 + (kd - 1) * 34, 47 + (cd) * 40, tate_sijyou + 18 + (kd) * 34)
                    End If
                Next kd
            Next cd
        ElseIf FloorDisplay = 1 Then
            For cd = 1 To 50
                For kd = 1 To 50
                    Ken = ""
                    If Val(SumiHashira2(cd, kd)) = 0 Then
                        Ken = CStr(SumiHashira2(cd, kd))
                    End If
                    If Ken = My.Resources.Setugo279 Then
                        myPen.Dispose()
                        myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 22 + (kd - 1) * 34, 47 + (cd) * 40, tate_sijyou + 22 + (kd - 1) * 34) ''横
                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 18 + (kd) * 34, 47 + (cd) * 40, tate_sijyou + 18 + (kd) * 34)

                        MyGraphic.DrawLine(myPen, 54 + (cd - 1) * 40, tate_sijyou + 22 + (kd - 1) * 34, 54 + (cd - 1) * 40, tate_sijyou + 18 + (kd) * 34) '縦
                        MyGraphic.DrawLine(myPen, 47 + (cd) * 40, tate_sijyou + 22 + (kd - 1) * 34, 47 + (cd) * 40, tate_sijyou + 18 + (kd) * 34)
                    End If
                Next kd
            Next cd
        End If

        ' For the first floor setting both result arrays are cut to two decimals and either one
        ' may trigger a cross. For the second setting only SetugoKekka2 is used.
        If FloorDisplay = 0 Then
            For cd = 1 To 50
                For kd = 1 To 50
                    ' Truncation is toward zero and is written back into the array before any test
                    ' or display: 3.789 becomes Fix(378.9)/100 = 3.78, and -1.239 becomes -1.23.
                    ' Text that Val cannot read becomes 0. Because the result is stored, a later
                    ' call finds nothing left to cut.
                    SetugoKekka1(cd + 1, kd + 1) = Fix(CDec(Val(SetugoKekka1(cd + 1, kd + 1))) * 100) / 100
                    SetugoKekka2(cd + 1, kd + 1) = Fix(CDec(Val(SetugoKekka2(cd + 1, kd + 1))) * 100) / 100
                Next kd
            Next cd

            For cd = 1 To 50
                For kd = 1 To 50
                    ' With Check接合 ticked, only cells whose SetugoSiyo1 equals Setugo033_接合なし go
                    ' on to the range test; all others jump to the label.
                    If Check接合.Checked = True Then
                        If SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then
                        Else
                            GoTo 診断表示J
                        End If
                    End If

                    ' HDhyojiChk(0) to (5) switch on six bands: (1.6, 1.8], (1.8, 2.8], (2.8,
                    ' 3.7], (3.7, 4.7], (4.7, 5.6] and above 5.6. And binds tighter than Or, so
                    ' each test reads as first value in band Or second value in band. Empty
                    ' branches fall through to the drawing, and Else skips it. Example: values 4.0
                    ' and 2.0 with only HDhyojiChk(1) set: bands 5 to 2 are off, band 1 holds 2.0,
                    ' so the cross is drawn. Values at or below 1.6 never get one.
                    If HDhyojiChk(5) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 5.6 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 5.6) Then
                    ElseIf HDhyojiChk(4) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 4.7 And Val(SetugoKekka1(cd + 1, kd + 1)) <= 5.6 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 4.7 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 5.6) Then
                    ElseIf HDhyojiChk(3) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 3.7 And Val(SetugoKekka1(cd + 1, kd + 1)) <= 4.7 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 3.7 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 4.7) Then
                    ElseIf HDhyojiChk(2) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 2.8 And Val(SetugoKekka1(cd + 1, kd + 1)) <= 3.7 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 2.8 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 3.7) Then
                    ElseIf HDhyojiChk(1) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 1.8 And Val(SetugoKekka1(cd + 1, kd + 1)) <= 2.8 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 1.8 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 2.8) Then
                    ElseIf HDhyojiChk(0) = 1 And (Val(SetugoKekka1(cd + 1, kd + 1)) > 1.6 And Val(SetugoKekka1(cd + 1, kd + 1)) <= 1.8 Or Val(SetugoKekka2(cd + 1, kd + 1)) > 1.6 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 1.8) Then
                    Else
                        GoTo 診断表示J
                    End If
                    myPen.Dispose()
                    ' The cross is red when Table3Result1 has no text for the cell and black
                    ' otherwise. On the second floor setting it is always black.
                    If Table3Result1(cd + 1, kd + 1) = "" Then
                        myPen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
                    Else
                        myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
                    End If
                    ' The two lines are the full corner-to-corner diagonals of the cell, forming
                    ' an X.
                    MyGraphic.DrawLine(myPen, 50 + (cd - 1) * 40, tate_sijyou + 20 + (kd - 1) * 34, 50 + (cd) * 40, tate_sijyou + 20 + (kd) * 34)
                    MyGraphic.DrawLine(myPen, 50 + (cd - 1) * 40, tate_sijyou + 20 + (kd) * 34, 50 + (cd) * 40, tate_sijyou + 20 + (kd - 1) * 34)

診断表示J:

                Next kd
            Next cd
        ElseIf FloorDisplay = 1 Then
            For cd = 1 To 50
                For kd = 1 To 50
                    SetugoKekka2(cd + 1, kd + 1) = Fix(CDec(Val(SetugoKekka2(cd + 1, kd + 1))) * 100) / 100
                Next kd
            Next cd

            For cd = 1 To 50
                For kd = 1 To 50
                    If Check接合.Checked = True Then
                        If SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then
                        Else
                            GoTo 診断表示K
                        End If
                    End If

                    ' Same bands as above, tested on SetugoKekka2 alone.
                    If HDhyojiChk(5) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 5.6) Then
                    ElseIf HDhyojiChk(4) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 4.7 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 5.6) Then
                    ElseIf HDhyojiChk(3) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 3.7 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 4.7) Then
                    ElseIf HDhyojiChk(2) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 2.8 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 3.7) Then
                    ElseIf HDhyojiChk(1) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 1.8 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 2.8) Then
                    ElseIf HDhyojiChk(0) = 1 And (Val(SetugoKekka2(cd + 1, kd + 1)) > 1.6 And Val(SetugoKekka2(cd + 1, kd + 1)) <= 1.8) Then
                    Else
                        GoTo 診断表示K
                    End If
                    myPen.Dispose()
                    myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

                    MyGraphic.DrawLine(myPen, 50 + (cd - 1) * 40, tate_sijyou + 20 + (kd - 1) * 34, 50 + (cd) * 40, tate_sijyou + 20 + (kd) * 34)
                    MyGraphic.DrawLine(myPen, 50 + (cd - 1) * 40, tate_sijyou + 20 + (kd) * 34, 50 + (cd) * 40, tate_sijyou + 20 + (kd - 1) * 34)
診断表示K:

                Next kd
            Next cd
        End If
        '-------------------------------------------------------------------------------------------------------------

        himozuke_font.Dispose()
        ' The rest of the drawing uses SousaIcoFont at 9 points. tate_sijyou_J keeps the table's
        ' top y so the vertical grid lines can be drawn once the height is known.
        himozuke_font = New Font(My.Resources.SousaIcoFont, 9, FontStyle.Regular)
        tate_sijyou_J = tate_sijyou

        ' Top border of the table: HyoList1Count data columns plus one label column, 40 pixels
        ' each, starting at x 10. With 5 columns it runs from 10 to 250.
        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 10 + (HyoList1Count + 1) * 40, tate_sijyou)

        tate_sijyou = tate_sijyou + 10

        ' Column headings sit 10 pixels below the top line and come from row 1 of SetugoKekka1,
        ' entries 2 to HyoList1Count+1, for both floor settings.
        If HyoList1Count <> 0 Then
            For cd = 1 To HyoList1Count
                If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = True Then
                    ' With 任意軸名 checked, the text after the first character is read as a number n.
                    ' The heading becomes column 18 of the SinData row whose column 0 is 1 and
                    ' column 9 is n. If several rows match, the last one wins; if none match or n
                    ' is not positive, the heading is empty. Example: "A3" gives n = 3.
                    If Val(Mid(SetugoKekka1(cd + 1, 1), 2)) > 0 Then
                        J1 = ""
                        For jd = 1 To SinCount '３列目の数値を文字に変換する
                            If SinData(jd, 0) = 1 And SinData(jd, 9) = Val(Mid(SetugoKekka1(cd + 1, 1), 2)) Then
                                J1 = SinData(jd, 18)
                            End If
                        Next jd
                    Else
                        J1 = ""
                    End If
                ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then
                    J1 = SetugoKekka1(cd + 1, 1)
                Else
                    ' With neither menu item checked, SharedState.XAxisLabel decides: 0 shows the
                    ' stored text and 3 drops its first character. Any other value passes the
                    ' number after the first character to JikumeiHenko through AxisDirection = 1
                    ' and AxisNameNumber, then shows JikuNameHen.
                    Select Case SharedState.XAxisLabel
                        Case 0
                            J1 = SetugoKekka1(cd + 1, 1)
                        Case 3
                            If SetugoKekka1(cd + 1, 1) = "" Then
                                J1 = ""
                            Else
                                J1 = Mid(SetugoKekka1(cd + 1, 1), 2)
                            End If
                        Case Else 'デフォルト以外の場合の処理追加-----------------------------
                            If SetugoKekka1(cd + 1, 1) = "" Then
                                J1 = ""
                            Else
                                AxisDirection = 1
                                AxisNameNumber = Val(Mid(SetugoKekka1(cd + 1, 1), 2))
                                JikumeiHenko()
                                J1 = JikuNameHen
                            End If
                    End Select
                End If

                mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                ' Centres the heading in its column: 10+(cd+1)*40-Int((w+40)/2) puts the text's
                ' middle at 10+cd*40+20. For cd 1 and text 20 pixels wide, ht is 90-30 = 60, so
                ' the text spans 60 to 80 within the column 50 to 90.
                ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
                ' Centres the text vertically on tate_sijyou by taking off half the measured
                ' height.
                vt = tate_sijyou - Int(mySize.Height / 2)
                MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
            Next cd
        End If

        ' Each table row is 34 pixels tall: 10 pixels to its top line, 10 more to the label and
        ' cell text, 14 more to the value line, then the next row's 10-pixel step. This matches
        ' the 34-pixel pitch of the marking grid.
        For kd = 1 To HyoList2Count
            tate_sijyou = tate_sijyou + 10
            MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 10 + (HyoList1Count + 1) * 40, tate_sijyou)

            tate_sijyou = tate_sijyou + 10
            ' Row labels follow the same rules as the column headings. They are read from column 1
            ' of SetugoKekka1, matched against SinData rows whose column 0 is 2, and use
            ' SharedState.YAxisLabel and AxisDirection = 2.
            If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = True Then
                If Val(Mid(SetugoKekka1(1, kd + 1), 2)) > 0 Then
                    J1 = ""
                    For jd = 1 To SinCount '４列目の数値を文字に変換する
                        If SinData(jd, 0) = 2 And SinData(jd, 9) = Val(Mid(SetugoKekka1(1, kd + 1), 2)) Then
                            J1 = SinData(jd, 18)
                        End If
                    Next jd
                Else
                    J1 = ""
                End If
            ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then
                J1 = SetugoKekka1(1, kd + 1)
            Else
                Select Case SharedState.YAxisLabel
                    Case 0
                        J1 = SetugoKekka1(1, kd + 1)
                    Case 3
                        If SetugoKekka1(1, kd + 1) = "" Then
                            J1 = ""
                        Else
                            J1 = Mid(SetugoKekka1(1, kd + 1), 2)
                        End If
                    Case Else 'デフォルト以外の場合の処理追加-----------------------------
                        If SetugoKekka1(1, kd + 1) = "" Then
                            J1 = ""
                        Else
                            AxisDirection = 2
                            AxisNameNumber = Val(Mid(SetugoKekka1(1, (kd + 1)), 2))
                            JikumeiHenko()
                            J1 = JikuNameHen
                        End If
                End Select
            End If

            mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
            ' The label is centred near x 32 in the first column by 52-Int((w+40)/2), and sits 5
            ' pixels lower than the cell text of the same row.
            ht = 52 - Int((mySize.Width + 40) / 2)
            vt = tate_sijyou + 5 - Int(mySize.Height / 2)
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)

            If HyoList1Count <> 0 Then
                For cd = 1 To HyoList1Count
                    ' Cell text comes from the array set chosen by FloorDisplay. Without Check接合
                    ' it is Table3Result. With Check接合, SetugoSiyo is mapped: Setugo033_接合なし shows
                    ' Table3Result, four other known values show fixed resource texts, and
                    ' anything else shows nothing.
                    If FloorDisplay = 0 Then
                        If Check接合.Checked = True Then
                            If SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then
                                J1 = CStr(Table3Result1(cd + 1, kd + 1))
                            ElseIf SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo040_片持 Then
                                J1 = My.Resources.Setugo599
                            ElseIf SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo102_指定無し Then
                                J1 = My.Resources.Setugo601
                            ElseIf SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo31_北東 Then
                                J1 = My.Resources.Setugo602
                            ElseIf SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo32_北西 Then
                                J1 = My.Resources.Setugo603
                            Else
                                J1 = ""
                            End If
                        Else
                            J1 = CStr(Table3Result1(cd + 1, kd + 1))
                        End If
                    ElseIf FloorDisplay = 1 Then
                        If Check接合.Checked = True Then
                            If SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then
                                J1 = CStr(Table3Result2(cd + 1, kd + 1))
                            ElseIf SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo040_片持 Then
                                J1 = My.Resources.Setugo599
                            ElseIf SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo102_指定無し Then
                                J1 = My.Resources.Setugo601
                            ElseIf SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo31_北東 Then
                                J1 = My.Resources.Setugo602
                            ElseIf SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo32_北西 Then
                                J1 = My.Resources.Setugo603
                            Else
                                J1 = ""
                            End If
                        Else
                            J1 = CStr(Table3Result2(cd + 1, kd + 1))
                        End If
                    End If
                    ' KanaNasi is shown as the Setugo014_なし text, the same substitution the legend
                    ' makes.
                    If J1 = My.Resources.KanaNasi Then
                        J1 = My.Resources.Setugo014_なし
                    End If
                    ' Text whose first character equals W101_選択 is drawn bold and blue, and
                    ' everything else regular and black. The font is therefore rebuilt for each
                    ' cell and reset to regular after the row.
                    If Strings.Left(J1, 1) = My.Resources.W101_選択 Then
                        himozuke_font.Dispose()
                        himozuke_font = New Font(My.Resources.SousaIcoFont, 9, FontStyle.Bold)
                        mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                        ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
                        vt = tate_sijyou - Int(mySize.Height / 2)
                        MyGraphic.DrawString(J1, himozuke_font, Brushes.Blue, ht, vt)
                    Else
                        himozuke_font.Dispose()
                        himozuke_font = New Font(My.Resources.SousaIcoFont, 9, FontStyle.Regular)
                        mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                        ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
                        vt = tate_sijyou - Int(mySize.Height / 2)
                        MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
                    End If
                Next
            End If
            himozuke_font.Dispose()
            himozuke_font = New Font(My.Resources.SousaIcoFont, 9, FontStyle.Regular)

            ' The value line sits 14 pixels below the cell text and repeats the same array choice.
            tate_sijyou = tate_sijyou + 14
            If HyoList1Count <> 0 Then
                For cd = 1 To HyoList1Count
                    If FloorDisplay = 0 Then
                        If Check接合.Checked = True Then
                            ' A value is shown only when the cell's Table3Result is not empty and
                            ' does not start with K178_対象外, and, when Check接合 is ticked, when its
                            ' SetugoSiyo is Setugo033_接合なし. It is the already truncated
                            ' SetugoKekka value formatted with the Setugo399 pattern.
                            If SetugoSiyo1(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then

                                If Table3Result1(cd + 1, kd + 1) = "" Then
                                    J1 = ""
                                ElseIf Strings.Left(Table3Result1(cd + 1, kd + 1), 1) = My.Resources.K178_対象外 Then
                                    J1 = ""
                                Else
                                    J1 = Format(SetugoKekka1(cd + 1, kd + 1), My.Resources.Setugo399)
                                End If
                            Else
                                J1 = ""
                            End If
                        Else
                            If Table3Result1(cd + 1, kd + 1) = "" Then
                                J1 = ""
                            ElseIf Strings.Left(Table3Result1(cd + 1, kd + 1), 1) = My.Resources.K178_対象外 Then
                                J1 = ""
                            Else
                                J1 = Format(SetugoKekka1(cd + 1, kd + 1), My.Resources.Setugo399)
                            End If
                        End If
                    ElseIf FloorDisplay = 1 Then
                        If Check接合.Checked = True Then
                            If SetugoSiyo2(cd + 1, kd + 1) = My.Resources.Setugo033_接合なし Then
                                If Table3Result2(cd + 1, kd + 1) = "" Then
                                    J1 = ""
                                ElseIf Strings.Left(Table3Result2(cd + 1, kd + 1), 1) = My.Resources.K178_対象外 Then
                                    J1 = ""
                                Else
                                    J1 = Format(SetugoKekka2(cd + 1, kd + 1), My.Resources.Setugo399)
                                End If
                            Else
                                J1 = ""
                            End If
                        Else
                            If Table3Result2(cd + 1, kd + 1) = "" Then
                                J1 = ""
                            ElseIf Strings.Left(Table3Result2(cd + 1, kd + 1), 1) = My.Resources.K178_対象外 Then
                                J1 = ""
                            Else
                                J1 = Format(SetugoKekka2(cd + 1, kd + 1), My.Resources.Setugo399)
                            End If
                        End If
                    End If
                    mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                    ' Values are right-aligned: the text's right edge lands at 4+(cd+1)*40, 6
                    ' pixels inside the column's right border. For cd 1 that is x 84 in the column
                    ' 50 to 90.
                    ht = 4 + ((cd + 1) * 40) - Int((mySize.Width))
                    vt = tate_sijyou - Int(mySize.Height / 2)
                    MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
                Next
            End If
        Next kd
        '----------------------------------------------------------------------------------------------------------------


        tate_sijyou = tate_sijyou + 10
        ' Closes the table with its bottom line, 10 pixels below the last value line. The outer
        ' verticals and one divider per column at 10+cd*40 are then drawn from tate_sijyou_J down
        ' to it.
        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 10 + (HyoList1Count + 1) * 40, tate_sijyou)

        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou_J, 10, tate_sijyou)
        MyGraphic.DrawLine(Pens.Black, 10 + (HyoList1Count + 1) * 40, tate_sijyou_J, 10 + (HyoList1Count + 1) * 40, tate_sijyou)

        For cd = 1 To HyoList1Count
            MyGraphic.DrawLine(Pens.Black, 10 + (cd) * 40, tate_sijyou_J, 10 + (cd) * 40, tate_sijyou)
        Next

        ' The legend begins 17 pixels below the table and is always 11 columns of 40 pixels, x 10
        ' to 450, with two text rows 20 pixels apart.
        tate_sijyou = tate_sijyou + 17
        tate_sijyou_J = tate_sijyou

        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 450, tate_sijyou)

        tate_sijyou = tate_sijyou + 10

        ' First legend row: KanaITIRAN(0, 0 to 10), centred like the column headings so entry cd
        ' sits in the column starting at 10+cd*40. KanaNasi is again shown as Setugo014_なし.
        For cd = 0 To 10
            J1 = KanaITIRAN(0, cd)
            If J1 = My.Resources.KanaNasi Then
                J1 = My.Resources.Setugo014_なし
            End If
            mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
            ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
            vt = tate_sijyou - Int(mySize.Height / 2)
            MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
        Next

        tate_sijyou = tate_sijyou + 10
        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 450, tate_sijyou)

        tate_sijyou = tate_sijyou + 10

        ''接合法表示
        If FloorDisplay = 0 Then
            ' The second legend row comes from KanaITIRAN row 1 for FloorDisplay 0 and row 2 for
            ' FloorDisplay 1. With any other FloorDisplay it stays empty.
            For cd = 0 To 10
                J1 = KanaITIRAN(1, cd)
                mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
                vt = tate_sijyou - Int(mySize.Height / 2)
                MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
            Next
        ElseIf FloorDisplay = 1 Then
            For cd = 0 To 10
                J1 = KanaITIRAN(2, cd)
                mySize = MyGraphic.MeasureString(J1, himozuke_font, 1000, sf)
                ht = 10 + ((cd + 1) * 40) - Int((mySize.Width + 40) / 2)
                vt = tate_sijyou - Int(mySize.Height / 2)
                MyGraphic.DrawString(J1, himozuke_font, Brushes.Black, ht, vt)
            Next
        End If

        tate_sijyou = tate_sijyou + 10
        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou, 450, tate_sijyou)

        ' Legend frame: outer verticals at x 10 and 450, with dividers at 50 through 410.
        MyGraphic.DrawLine(Pens.Black, 10, tate_sijyou_J, 10, tate_sijyou)

        MyGraphic.DrawLine(Pens.Black, 450, tate_sijyou_J, 450, tate_sijyou)

        For cd = 1 To 10
            MyGraphic.DrawLine(Pens.Black, 10 + (cd) * 40, tate_sijyou_J, 10 + (cd) * 40, tate_sijyou)
        Next

        ' Releases the last pen, the current font and the Graphics. The bitmap stays in
        ' PictureBox1 until the next call replaces and disposes it.
        myPen.Dispose()
        himozuke_font.Dispose()
        MyGraphic.Dispose()

    End Sub

End Class
End Namespace
