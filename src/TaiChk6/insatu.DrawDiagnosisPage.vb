' Draws one printed page in millimetres onto the supplied Graphics. The page has three parts: a
' framed title block whose centred lines are picked from shared diagnosis, method and calculation
' codes; three ruled rows of values taken from SharedState.EhimeSyosiki; and a list of labelled
' items from SharedState.Komoku that stacks downward through _currentY. The left and top margins
' are worked out first into SharedState.PLeft and PTop, and every later x or y is an offset from
' them, so they must be set before anything is drawn. The form fields _currentText and _currentY
' are overwritten as scratch state. Any runtime error jumps to Errprint, which draws one large
' silver message in place of the rest of the page.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '体力測定印刷上下調整
    Private Sub DrawDiagnosisPage(ByVal g As System.Drawing.Graphics)
        ' One Rectangle is reused for the shadow, the white box and the inner frame; each is
        ' rebuilt field by field before it is used.
        Dim rect1 As Rectangle
        ' From here to Exit Sub, any error sends control to Errprint. Whatever was already drawn
        ' on g stays, and nothing after the failing statement is drawn.
        On Error GoTo Errprint

        Dim hokan As String
        ' Only indices 1 to 4 are filled (x1, y1, x2, y2) before each DrawLine; ReDim below sizes
        ' the array to 0..4.
        Dim line1() As Single

        ' A single black pen serves for the frame and every rule. Its Width is set in millimetres
        ' because of PageUnit, and it is disposed at the end or in the handler.
        Dim pen1 As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim font_s As Single = 20
        ' Only one font is alive at a time: each size change disposes the current one and builds a
        ' new one. Sizes are in points, whatever the PageUnit.
        Dim sFont為 As New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' This is passed as the layout width to every MeasureString. In millimetres it is far
        ' wider than the page, so measured text is never wrapped and ss.Width is the single-line
        ' width.
        Const sPrintSize As Integer = 5000

        Dim fmat As New StringFormat

        ReDim line1(4)
        ' This must come before any drawing: all coordinates, sizes and pen widths below are read
        ' as millimetres.
        g.PageUnit = GraphicsUnit.Millimeter

        ' An offset up to 5 lowers the 20 mm left margin one for one, so 3 gives 17 and 5 gives
        ' 15. Any larger offset gives a fixed 15. A negative offset widens the margin, so -2 gives
        ' 22.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' The top margin follows the same rule from 15 mm, so 2 gives 13, while any offset over 5
        ' gives a fixed 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' All x positions derive from PLeft, so ticking this shifts the whole page 4 mm left; for
        ' example 17 becomes 13.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        ' A black box 1 mm right and down is drawn first, then a white box of the same size over
        ' it. This leaves a 1 mm black edge on the right and bottom. Drawing them in the other
        ' order would hide the white box.
        rect1.X = SharedState.PLeft + 31
        rect1.Y = SharedState.PTop + 24
        rect1.Width = 119
        rect1.Height = 36
        g.FillRectangle(Brushes.Black, rect1)

        rect1.X = SharedState.PLeft + 30
        rect1.Y = SharedState.PTop + 23
        rect1.Width = 119
        rect1.Height = 36
        g.FillRectangle(Brushes.White, rect1)

        ' A 0.3 mm outline goes round the white box.
        pen1.Width = 0.3
        g.DrawRectangle(pen1, rect1)

        ' A second frame is inset 1 mm on every side (117 by 34 inside 119 by 36) and drawn with a
        ' thinner 0.1 mm pen, giving a double border.
        rect1.X = SharedState.PLeft + 31
        rect1.Y = SharedState.PTop + 24
        rect1.Width = 117
        rect1.Height = 34

        pen1.Width = 0.1
        g.DrawRectangle(pen1, rect1)

        font_s = 8
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)


        _currentText = CStr(_versionPrefix)
        Dim ss As System.Drawing.SizeF
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        Dim pux As Single
        Dim puy As Single

        ' The prefix is printed at the left margin 10 mm above PTop, outside and above the framed
        ' block.
        pux = SharedState.PLeft
        puy = SharedState.PTop - 10
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        _currentText = Messages.kne()

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        ' The title lines are centred across a 180 mm span starting at PLeft. Text 60 mm wide
        ' starts at PLeft + 60. Subtracting half the measured height centres the text vertically
        ' on PTop + 30. The frame runs from PTop + 23 to PTop + 59, so the lines at 30, 38, 46 and
        ' 52 all fall inside it.
        pux = SharedState.PLeft + ((180 - ss.Width) / 2)
        puy = SharedState.PTop + 30 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)



        font_s = 20
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' A value of 1 selects one heading; every other value gets the alternative.
        If SharedState.TaiShindan = 1 Then

            _currentText = Messages.knf()
        Else
            _currentText = Messages.kng()

        End If


        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + ((180 - ss.Width) / 2)
        puy = SharedState.PTop + 38 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' Starting empty means that when TaiShindanKOHO is not 1, 2 or 3 the line holds only the
        ' calculation suffix. If neither code matches, an empty line is measured and drawn.
        _currentText = ""

        If SharedState.TaiShindanKOHO = 1 Then
            _currentText = Messages.knh()
        ElseIf SharedState.TaiShindanKOHO = 2 Then
            _currentText = Messages.kni()
        ElseIf SharedState.TaiShindanKOHO = 3 Then
            _currentText = Messages.knj()
        End If

        ' Only the codes 1, 11, 2 and 22 append a suffix; any other value appends nothing.
        If SharedState.TairyokuKeisan = 1 Then
            _currentText = _currentText & Messages.knk()
        ElseIf SharedState.TairyokuKeisan = 11 Then
            _currentText = _currentText & Messages.knl()
        ElseIf SharedState.TairyokuKeisan = 2 Then
            _currentText = _currentText & Messages.knm()
        ElseIf SharedState.TairyokuKeisan = 22 Then
            _currentText = _currentText & Messages.knn()
        End If

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + ((180 - ss.Width) / 2)
        puy = SharedState.PTop + 46 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        hokan = ""

        ' Mid takes the characters from the fifth to the end, so a seven-character value keeps its
        ' last three. A value shorter than five characters gives an empty tail.
        hokan = Messages.ikw & Mid(SharedState.VERSION, 5)

        _currentText = Messages.kno & hokan & SharedState.VERSIONSUB

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + ((180 - ss.Width) / 2)
        puy = SharedState.PTop + 52 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        ' A value of 0 skips this line. Values 1 to 5 each choose a text, drawn at 14 pt and
        ' centred on PTop + 67, just below the frame.
        If SharedState.SindanNaiyoChk = 0 Then
        Else
            If SharedState.SindanNaiyoChk = 1 Then
                _currentText = (Messages.knp)
            ElseIf SharedState.SindanNaiyoChk = 2 Then
                _currentText = (Messages.knq)
            ElseIf SharedState.SindanNaiyoChk = 3 Then
                _currentText = (Messages.knr)
            ElseIf SharedState.SindanNaiyoChk = 4 Then
                _currentText = (Messages.kns)
            ElseIf SharedState.SindanNaiyoChk = 5 Then
                _currentText = (Messages.knt)
            End If
            font_s = 14
            sFont為.Dispose()
            sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

            ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

            pux = SharedState.PLeft + ((180 - ss.Width) / 2)
            puy = SharedState.PTop + 67 - (ss.Height / 2)
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)
        End If

        ' The size is reset to 10.5 pt on both paths, because the 14 pt font may be the live one
        ' after the branch above.
        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        _currentText = Messages.knu()

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        ' The label column for the three table rows is fixed at PLeft + 40, and the value column
        ' at PLeft + 65.
        pux = SharedState.PLeft + 40
        puy = SharedState.PTop + 90 - (ss.Height / 2)

        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        font_s = 12
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' A value under 13 characters is drawn with a separate trailing text at the fixed x of
        ' PLeft + 125. A longer value has its suffix appended directly, so nothing is placed at
        ' that fixed position for it to run into.
        If Len(SharedState.EhimeSyosiki(3)) < 13 Then

            _currentText = SharedState.EhimeSyosiki(3)
            ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
            pux = SharedState.PLeft + 65
            puy = SharedState.PTop + 90 - (ss.Height / 2)
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = Messages.ilb()
            ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
            pux = SharedState.PLeft + 125
            puy = SharedState.PTop + 90 - (ss.Height / 2)
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        Else
            _currentText = SharedState.EhimeSyosiki(3) & Messages.knv()
            ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
            pux = SharedState.PLeft + 65
            puy = SharedState.PTop + 90 - (ss.Height / 2)
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        ' Rules 110 mm long (PLeft + 35 to + 145) are drawn at PTop + 94, 104 and 114. The rows
        ' are centred on 90, 100 and 110, so there is one rule under each row.
        pen1.Width = 0.1
        line1(1) = SharedState.PLeft + 35
        line1(2) = SharedState.PTop + 94
        line1(3) = SharedState.PLeft + 145
        line1(4) = SharedState.PTop + 94

        g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))


        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' The row at PTop + 100 has a label, then EhimeSyosiki(72) at 65. Values 0, 1 and 2 follow
        ' at 79.5, 98.5 and 117.5, each followed by a fixed text at 87, 106 and 125. These
        ' positions are fixed, not measured, so a value wider than its slot overlaps the next
        ' text.
        _currentText = Messages.knw()

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + 40
        puy = SharedState.PTop + 100 - (ss.Height / 2)

        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(72)

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + 65
        puy = SharedState.PTop + 100 - (ss.Height / 2)

        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(0)

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + 79.5
        puy = SharedState.PTop + 100 - (ss.Height / 2)

        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        _currentText = Messages.kdg()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 87
        puy = SharedState.PTop + 100 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(1)
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 98.5
        puy = SharedState.PTop + 100 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = Messages.kdh()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 106
        puy = SharedState.PTop + 100 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(2)
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 117.5
        puy = SharedState.PTop + 100 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = Messages.kdi()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 125
        puy = SharedState.PTop + 100 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        pen1.Width = 0.1
        line1(1) = SharedState.PLeft + 35
        line1(2) = SharedState.PTop + 104
        line1(3) = SharedState.PLeft + 145
        line1(4) = SharedState.PTop + 104

        g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))

        ' The font is still the 10.5 pt one created before the previous row. The row at PTop + 110
        ' repeats the same x layout with EhimeSyosiki(73), (34), (35) and (36).
        _currentText = Messages.knx()

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        pux = SharedState.PLeft + 40
        puy = SharedState.PTop + 110 - (ss.Height / 2)

        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(73)

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 65
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        _currentText = SharedState.EhimeSyosiki(34)
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 79.5
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = Messages.kdg()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 87
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(35)
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 98.5
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = Messages.kdh()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 106
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)


        _currentText = SharedState.EhimeSyosiki(36)
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 117.5
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        _currentText = Messages.kdi()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 125
        puy = SharedState.PTop + 110 - (ss.Height / 2)
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        ' The pen width is still 0.1 mm, set before the previous rule.
        line1(1) = SharedState.PLeft + 35

        line1(2) = SharedState.PTop + 114
        line1(3) = SharedState.PLeft + 145
        line1(4) = SharedState.PTop + 114

        g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))

        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' _currentY is counted from PTop, which each puy adds. For example, with PTop 10 this
        ' heading is drawn at 164 mm.
        _currentY = 154
        _currentText = Messages.kny()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 25
        puy = SharedState.PTop + _currentY
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        ' The heading is underlined 4 mm below the top of its text, and the line is exactly as
        ' long as the measured text width. At 10.5 pt the text is about 3.7 mm tall (10.5 / 72 ×
        ' 25.4), so the line sits just under it.
        line1(1) = SharedState.PLeft + 25
        line1(2) = SharedState.PTop + _currentY + 4
        line1(3) = SharedState.PLeft + 25 + ss.Width
        line1(4) = SharedState.PTop + _currentY + 4

        g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))


        font_s = 10.5
        sFont為.Dispose()
        sFont為 = New Font(SharedState.InsatuFont, font_s, FontStyle.Regular)

        ' Each non-empty item first moves _currentY down 6 mm, then draws a label at PLeft + 28.5
        ' and the value at PLeft + 55. Empty items take no space, so later items move up. The
        ' print order is 1, 2, 6, 3, 7, 4, 5, not index order.
        If SharedState.Komoku(1) <> "" Then

            _currentY = _currentY + 6
            _currentText = Messages.kdo()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(1)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        If SharedState.Komoku(2) <> "" Then

            _currentY = _currentY + 6
            _currentText = Messages.juc()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(2)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            ' Komoku(10) is a second line for item 2, placed only 4 mm lower and only when item 2
            ' itself is printed. With 1, 2 and 10 set, they land at 160, 166 and 170 from PTop.
            If SharedState.Komoku(10) <> "" Then
                _currentY = _currentY + 4

                _currentText = SharedState.Komoku(10)
                pux = SharedState.PLeft + 55
                puy = SharedState.PTop + _currentY
                g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            End If

        End If

        If SharedState.Komoku(6) <> "" Then

            _currentY = _currentY + 6
            _currentText = Messages.knz()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(6)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        If SharedState.Komoku(3) <> "" Then

            _currentY = _currentY + 6
            _currentText = Messages.koa()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(3)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            ' Komoku(11) is the matching 4 mm continuation line for item 3, and is likewise
            ' printed only when item 3 is.
            If SharedState.Komoku(11) <> "" Then
                _currentY = _currentY + 4

                _currentText = SharedState.Komoku(11)
                pux = SharedState.PLeft + 55
                puy = SharedState.PTop + _currentY
                g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            End If

        End If

        If SharedState.Komoku(7) <> "" Then

            _currentY = _currentY + 6

            _currentText = Messages.kob()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(7)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        If SharedState.Komoku(4) <> "" Then

            _currentY = _currentY + 6

            _currentText = Messages.koc()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(4)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        If SharedState.Komoku(5) <> "" Then

            _currentY = _currentY + 6

            _currentText = Messages.kdq()
            pux = SharedState.PLeft + 28.5
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            _currentText = SharedState.Komoku(5)
            pux = SharedState.PLeft + 55
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        End If

        ' This section appears only when at least one of items 16 to 18 is non-empty, and starts
        ' 12 mm below the last line drawn.
        If SharedState.Komoku(16) <> "" Or SharedState.Komoku(17) <> "" Or SharedState.Komoku(18) <> "" Then
            _currentY = _currentY + 12

            _currentText = Messages.kod()
            ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
            pux = SharedState.PLeft + 25
            puy = SharedState.PTop + _currentY
            g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            line1(1) = SharedState.PLeft + 25
            line1(2) = SharedState.PTop + _currentY + 4
            line1(3) = SharedState.PLeft + 25 + ss.Width
            line1(4) = SharedState.PTop + _currentY + 4

            g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))

            ' Unlike the list above, _currentY advances after each item here. The first item
            ' present therefore shares the heading's row at x 55, to the right of the heading at x
            ' 25. With 16 and 18 set and the heading at Y, 16 prints at Y and 18 at Y + 6.
            If SharedState.Komoku(16) <> "" Then
                _currentText = Messages.koe() & SharedState.Komoku(16)
                pux = SharedState.PLeft + 55
                puy = SharedState.PTop + _currentY
                g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

                _currentY = _currentY + 6

            End If

            If SharedState.Komoku(17) <> "" Then

                _currentText = Messages.koe() & SharedState.Komoku(17)
                pux = SharedState.PLeft + 55
                puy = SharedState.PTop + _currentY
                g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

                _currentY = _currentY + 6

            End If

            ' The last item does not advance _currentY. The 12 mm step that follows provides the
            ' gap to the next heading.
            If SharedState.Komoku(18) <> "" Then

                _currentText = Messages.koe() & SharedState.Komoku(18)
                pux = SharedState.PLeft + 55
                puy = SharedState.PTop + _currentY
                g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

            End If

        End If


        ' This final heading is always drawn, 12 mm below whatever came last: either the section
        ' above or, if that was skipped, the last Komoku item.
        _currentY = _currentY + 12

        _currentText = Messages.kof()
        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)
        pux = SharedState.PLeft + 25
        puy = SharedState.PTop + _currentY
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        line1(1) = SharedState.PLeft + 25
        line1(2) = SharedState.PTop + _currentY + 4
        line1(3) = SharedState.PLeft + 25 + ss.Width
        line1(4) = SharedState.PTop + _currentY + 4

        g.DrawLine(pen1, line1(1), line1(2), line1(3), line1(4))

        ' A non-empty Komoku(19) is wrapped between two fixed texts. Otherwise a single fixed text
        ' stands in its place on the heading's row.
        If SharedState.Komoku(19) <> "" Then


            _currentText = Messages.koe() & SharedState.Komoku(19) & Messages.kog()

        Else
            _currentText = Messages.koh()
        End If


        pux = SharedState.PLeft + +55
        puy = SharedState.PTop + _currentY
        g.DrawString(_currentText, sFont為, Brushes.Black, pux, puy)

        ' On the normal path the font, pen and format are released here. Exit Sub keeps control
        ' from falling through into the error handler below.
        sFont為.Dispose()
        pen1.Dispose()
        fmat.Dispose()
        Exit Sub

Errprint:

        ' 72 pt is 25.4 mm, so the message is about an inch tall and drawn in bold.
        font_s = 72
        ' This disposes whichever font was live when the error struck before replacing it.
        If sFont為 IsNot Nothing Then sFont為.Dispose()
        sFont為 = New Font(Messages.ә, font_s, FontStyle.Bold)


        _currentText = Messages.iqx

        ss = g.MeasureString(_currentText, sFont為, sPrintSize, fmat)

        ' This centres the message on 105 mm, half of a 210 mm width, without using PLeft.
        ' Vertically it is centred on PTop + 140.
        pux = (210 / 2) - (ss.Width / 2)
        puy = SharedState.PTop + 140 - (ss.Height / 2)

        ' Silver keeps the message visibly different from the black page text. An error raised
        ' inside this handler is not caught here and passes to the caller.
        g.DrawString(_currentText, sFont為, Brushes.Silver, pux, puy)
        sFont為.Dispose()
        ' The pen and format are checked before disposal because the error may have come before
        ' either was fully set up.
        If pen1 IsNot Nothing Then pen1.Dispose()
        If fmat IsNot Nothing Then fmat.Dispose()

    End Sub

End Class
End Namespace
