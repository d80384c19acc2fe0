' Draws one fixed-layout page onto a Graphics surface in millimetres: a small top line, a block of
' fields near the top, a centred title and optional subtitle, three underlined rows, a seven-row
' ruled table and a closing empty box. The left and top margins come from the form's _leftOffset
' and _topOffset and are written into SharedState.PLeft and SharedState.PTop. Every coordinate
' after that is relative to these margins, and any other code reading SharedState sees the new
' values. Text comes from the Messages resources and the indexed SharedState.EhimeSyosiki values.
' The form fields _currentText, _currentY and _startY carry the current string and the table's
' running position from step to step. Any runtime error jumps to a handler that overprints a large
' grey message, so the error does not reach the caller.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

#Region "プレビュー印刷"
    ''' <summary>
    ''' Each drawing step measures its string and subtracts half the measured height from a target
    ''' y, so most y values below are the vertical centre of the text. x values are left edges
    ''' unless half the measured width is also subtracted; that case centres the text on the given
    ''' x. The 5000 layout width passed to MeasureString is far wider than the page, so measurement
    ''' does not wrap.
    ''' </summary>
    Private Sub DrawSealOmittedCover(ByVal aa As System.Drawing.Graphics)
        ' Any runtime error in the body jumps to ErrorHandle. That includes errors from font
        ' creation, string functions or the indexed EhimeSyosiki lookups. The sub then ends
        ' normally after the handler draws its message.
        On Error GoTo ErrorHandle

        ' P holds one line's endpoints: P(1) and P(2) are x1 and y1, P(3) and P(4) are x2 and y2.
        ' ReDim P(4) gives indices 0 to 4, and index 0 is not used.
        Dim P() As Single
        Dim F As Font
        Dim kp As Single
        ' One pen is reused for every line, with its Width switched between 0.3, 0.5 and 0.1.
        ' Because the page unit is set to millimetres before any line is drawn, those widths are
        ' millimetres.
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        kp = 20
        ' Font sizes held in kp are points, not millimetres, because this Font constructor takes
        ' its size in points. Each later size change disposes the current font before replacing
        ' it, so only one font object is held at a time.
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)

        Dim Mi As Single
        Dim stf As New StringFormat

        ReDim P(4)

        ' From here on every x, y and pen width is in millimetres. The layout assumes a 180 mm
        ' content width starting at PLeft.
        aa.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets are subtracted from a 20 mm base; larger ones fall back to a fixed 15.
        ' Offset 3 gives PLeft 17, offset 5 gives 15 and offset 8 also gives 15, so the two
        ' branches meet at 5. A negative offset widens the margin: -2 gives 22.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' Same rule with a 15 mm base and a 10 mm fallback: offset 2 gives PTop 13, and any offset
        ' above 5 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Shifts the whole page 4 mm left when this box is ticked. Because the result is stored in
        ' SharedState.PLeft, the shift also holds for later readers of that value until it is
        ' computed again.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If


        kp = 8
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)
        ' Drawn at 8 pt at the left margin, 10 mm above PTop. Unlike the rest of the page, this y
        ' is the text's top edge, not its centre, so with the fallback PTop of 10 the text starts
        ' at y 0.
        _currentText = _versionPrefix
        Dim MS As SizeF = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft
        Dim Mh As Single = SharedState.PTop - 10
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        kp = 10.5
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)


        ' The top block uses 10.5 pt in three rows centred on PTop, PTop+10 and PTop+20. Every row
        ' starts at PLeft+80, so the block sits on the right side of the 180 mm width.
        _currentText = Messages.koi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 80
        Mh = SharedState.PTop - MS.Height / 2
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = Messages.koj
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 80
        Mh = (SharedState.PTop + 10) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' In the PTop+10 row, EhimeSyosiki values and fixed Messages labels alternate at left
        ' edges 80, 120, 143.5, 155 and 174. DrawString at a point does not clip, so a long value
        ' runs on past its slot.
        _currentText = SharedState.EhimeSyosiki(454)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 120
        Mh = (SharedState.PTop + 10) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kok
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 143.5
        Mh = (SharedState.PTop + 10) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(455)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 155
        Mh = (SharedState.PTop + 10) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kol
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 174
        Mh = (SharedState.PTop + 10) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = (Messages.kom) & SharedState.EhimeSyosiki(78)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 80
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' In the PTop+20 row, values are centred on 128.5, 147.5 and 166.5 by subtracting half
        ' their width. The labels between them keep fixed left edges at 136, 155 and 174. Example:
        ' a value 5 mm wide centred on 128.5 starts at PLeft+126.
        _currentText = SharedState.EhimeSyosiki(456)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 128.5 - MS.Width / 2
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 136
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(457)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 147.5 - (MS.Width / 2)
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 155
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = SharedState.EhimeSyosiki(458)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 166.5 - (MS.Width / 2)
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 174
        Mh = (SharedState.PTop + 20) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        kp = 20
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)

        ' The 20 pt title is centred across the 180 mm width on the line PTop+60. A measured width
        ' of 60 mm gives a left edge of PLeft+(180-60)/2 = PLeft+60.
        _currentText = Messages.kon
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + ((180 - MS.Width) / 2)
        Mh = SharedState.PTop + 60 - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        ' A SindanNaiyoChk of 0 draws no subtitle. Values 1 to 5 each pick one Messages string,
        ' drawn at 14 pt and centred across the width on PTop+75.
        If SharedState.SindanNaiyoChk = 0 Then


        Else

            If SharedState.SindanNaiyoChk = 1 Then
                _currentText = Messages.knp
            ElseIf SharedState.SindanNaiyoChk = 2 Then
                _currentText = Messages.knq
            ElseIf SharedState.SindanNaiyoChk = 3 Then
                _currentText = Messages.knr
            ElseIf SharedState.SindanNaiyoChk = 4 Then
                _currentText = Messages.kns
            ElseIf SharedState.SindanNaiyoChk = 5 Then
                _currentText = Messages.knt
            End If

            kp = 14
            F.Dispose()
            F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + ((180 - MS.Width) / 2)
            Mh = SharedState.PTop + 75 - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        End If
        kp = 10.5
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)

        ' The next block puts labels at PLeft+40 and values from PLeft+65 or PLeft+75. Each row
        ' centre (100, 112, 124, 134) gets an underline 4 mm below it (104, 116, 128, 138),
        ' running from PLeft+35 to PLeft+145.
        _currentText = Messages.knu
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 40
        Mh = (SharedState.PTop + 100) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        kp = 12
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)


        ' Len counts characters. A value of up to 12 characters is drawn at 12 pt, with ilb placed
        ' separately at the fixed PLeft+125. From 13 characters on, knv is appended to the value,
        ' so the suffix follows the text wherever it ends.
        If Len(SharedState.EhimeSyosiki(3)) < 13 Then

            _currentText = SharedState.EhimeSyosiki(3)
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + 75
            Mh = (SharedState.PTop + 100) - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

            _currentText = Messages.ilb
            MS = aa.MeasureString(_currentText, F, 5000, stf)

            Mi = SharedState.PLeft + 125
            Mh = (SharedState.PTop + 100) - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        Else

            _currentText = SharedState.EhimeSyosiki(3) & Messages.knv
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + 75
            Mh = (SharedState.PTop + 100) - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)
        End If

        ' A 0.3 mm underline for the row above. P is refilled for each of the four underlines,
        ' which sit at fixed offsets from PTop rather than following _currentY.
        myPen.Width = 0.3
        P(1) = SharedState.PLeft + 35
        P(2) = SharedState.PTop + 104
        P(3) = SharedState.PLeft + 145
        P(4) = SharedState.PTop + 104
        aa.DrawLine(myPen, P(1), P(2), P(3), P(4))


        kp = 10.5
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)

        ' koo is measured but kop is drawn. kop's left edge is PLeft+40 minus koo's width, which
        ' is where koo would start if it ended at PLeft+40. Its vertical centring also uses koo's
        ' height.
        _currentText = Messages.koo
        MS = aa.MeasureString(_currentText, F, 5000, stf)

        _currentText = Messages.kop
        Mi = SharedState.PLeft + 40 - MS.Width
        Mh = (SharedState.PTop + 108) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' Each of the three rows below repeats one column grid: a label at +40, values at +65 and
        ' +79.5, and kdg, kdh, kdi at +87, +106 and +125. Further values sit at +98.5 and +117.5
        ' between those labels, so the three rows line up column for column.
        _currentText = Messages.knx
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 40
        Mh = SharedState.PTop + 112 - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(73)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 65
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(34)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 79.5
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 87
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(35)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 98.5
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 106
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(36)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 117.5
        Mh = (SharedState.PTop + 112) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 125
        Mh = SharedState.PTop + 112 - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        P(1) = SharedState.PLeft + 35
        P(2) = SharedState.PTop + 116
        P(3) = SharedState.PLeft + 145
        P(4) = SharedState.PTop + 116
        aa.DrawLine(myPen, P(1), P(2), P(3), P(4))

        ' The same koo-width offset as before, this time placing koq centred on PTop+120.
        _currentText = Messages.koo
        MS = aa.MeasureString(_currentText, F, 5000, stf)

        _currentText = Messages.koq
        Mi = SharedState.PLeft + 40 - MS.Width
        Mh = (SharedState.PTop + 120) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.knx
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 40
        Mh = SharedState.PTop + 124 - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' Values 74, 65, 66 and 67 fill the second row's grid in the same slots that 73, 34, 35
        ' and 36 used in the first row.
        _currentText = SharedState.EhimeSyosiki(74)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 65
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(65)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 79.5
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 87
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = SharedState.EhimeSyosiki(66)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 98.5
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 106
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = SharedState.EhimeSyosiki(67)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 117.5
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 125
        Mh = (SharedState.PTop + 124) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        P(1) = SharedState.PLeft + 35
        P(2) = SharedState.PTop + 128
        P(3) = SharedState.PLeft + 145
        P(4) = SharedState.PTop + 128
        aa.DrawLine(myPen, P(1), P(2), P(3), P(4))

        ' The third row uses kdf as its label but keeps the same column positions, filled with
        ' values 72, 0, 1 and 2.
        _currentText = Messages.kdf
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 40
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = SharedState.EhimeSyosiki(72)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 65
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(0)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 79.5
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 87
        Mh = SharedState.PTop + 134 - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(1)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 98.5
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 106
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(2)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 117.5
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 125
        Mh = (SharedState.PTop + 134) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        P(1) = SharedState.PLeft + 35
        P(2) = SharedState.PTop + 138
        P(3) = SharedState.PLeft + 145
        P(4) = SharedState.PTop + 138
        aa.DrawLine(myPen, P(1), P(2), P(3), P(4))


        ' The current font is already 10.5 pt here. It is created again anyway, so the table's
        ' font does not depend on anything drawn above.
        kp = 10.5
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)

        ' _currentY drives the table. Each row adds 4.5 mm to reach the text centre and another
        ' 4.5 mm to reach the rule below, so a normal row is 9 mm tall. _startY keeps the top edge
        ' for the vertical borders drawn after the last row.
        _currentY = SharedState.PTop + 151


        ' The outer border uses a 0.5 mm pen and the inner row rules use 0.1 mm.
        myPen.Width = 0.5
        _startY = _currentY
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)


        _currentY = _currentY + 4.5


        ' Row labels start 3 mm inside the left border. Values start at PLeft+75, 10 mm right of
        ' the divider drawn later at PLeft+65.
        _currentText = Messages.kor
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        If Len(SharedState.EhimeSyosiki(440)) > 26 Then
            _currentText = Strings.Left(SharedState.EhimeSyosiki(440), 26)
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + 75
            Mh = _currentY - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

            _currentY = _currentY + 4.5
            _currentText = Mid(SharedState.EhimeSyosiki(440), 27)
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + 75
            Mh = _currentY - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        Else
            _currentText = SharedState.EhimeSyosiki(440)
            MS = aa.MeasureString(_currentText, F, 5000, stf)
            Mi = SharedState.PLeft + 75
            Mh = _currentY - (MS.Height / 2)
            aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        End If


        _currentY = _currentY + 4.5

        myPen.Width = 0.1
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5

        _currentText = Messages.kos
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' The three checks run in order and each match overwrites the last, so when several values
        ' equal jue, 472 wins over 471, which wins over 470. With no match an empty string is
        ' measured and drawn, leaving the cell blank.
        _currentText = String.Empty
        If SharedState.EhimeSyosiki(470) = Messages.jue Then
            _currentText = Messages.kot
        End If

        If SharedState.EhimeSyosiki(471) = Messages.jue Then
            _currentText = Messages.kou
        End If

        If SharedState.EhimeSyosiki(472) = Messages.jue Then
            _currentText = Messages.kov
        End If

        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentY = _currentY + 4.5
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5


        ' Rows kow, koy and kpb share one layout. It has a value at +75, then values centred at
        ' +89.5, +108.5 and +127.5 separated by kdg, kdh and kdi at +97, +116 and +135. After
        ' those come kox at +145, a value centred at +160 and kol at +170.
        _currentText = Messages.kow
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(75)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        ' Centring on a fixed x balances values of any width around their slot: a 6 mm wide value
        ' centred on 89.5 starts at PLeft+86.5.
        _currentText = SharedState.EhimeSyosiki(441)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 89.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 97
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(442)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 108.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 116
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(443)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 127.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 135
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kox
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 145
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(444)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 160 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kol
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 170
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        ' Each row ends with a full-width 0.1 mm rule 4.5 mm below its centre, and then moves 4.5
        ' mm further to the next row's centre.
        _currentY = _currentY + 4.5

        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5

        _currentText = Messages.koy
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(76)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(445)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 89.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 97
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(446)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 108.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 116
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(447)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 127.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 135
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kox
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 145
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(448)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 160 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kol
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 170
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentY = _currentY + 4.5

        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5


        ' This row has one free value at +75 and the fixed kpa at +145.
        _currentText = Messages.koz
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(449)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kpa
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 145
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentY = _currentY + 4.5

        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5
        _currentText = Messages.kpb
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(77)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(450)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 89.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)


        _currentText = Messages.kdg
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 97
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(451)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 108.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdh
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 116
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(452)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 127.5 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kdi
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 135
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kox
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 145
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = SharedState.EhimeSyosiki(453)
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 160 - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentText = Messages.kol
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 170
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        _currentY = _currentY + 4.5

        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 4.5

        _currentText = Messages.qip
        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 3
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        F.Dispose()
        ' Only this cell changes font. Messages.hqg is used when InsatuFont equals Messages.ә,
        ' otherwise Messages.idx, both at the current 10.5 pt. The usual InsatuFont font is
        ' restored right after the cell is drawn.
        If SharedState.InsatuFont = Messages.ә Then
            F = New Font(Messages.hqg, kp, FontStyle.Regular)
        Else
            F = New Font(Messages.idx, kp, FontStyle.Regular)
        End If


        ' A TaiShindan of 1 or 2 selects kpc or kpd. Any other value leaves the cell empty.
        _currentText = String.Empty
        If SharedState.TaiShindan = 1 Then
            _currentText = Messages.kpc
        End If


        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.kpd
        End If

        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = SharedState.PLeft + 75
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)
        F.Dispose()
        F = New Font(SharedState.InsatuFont, kp, FontStyle.Regular)


        ' The bottom rule and both outer verticals use 0.5 mm and run from _startY to the final
        ' _currentY, so they follow the table's real height. Without wrapping the table runs from
        ' PTop+151 to PTop+214 (7 rows of 9 mm); with the first row wrapped it ends at PTop+218.5.
        myPen.Width = 0.5


        _currentY = _currentY + 4.5
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        aa.DrawLine(myPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        myPen.Width = 0.1
        ' The 0.1 mm divider at PLeft+65 separates the label column from the values over the full
        ' table height.
        aa.DrawLine(myPen, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)


        ' A second box starts 10 mm below the table and is 30 mm tall, with the same borders and
        ' divider. Its only text, kpe, is centred 15 mm below the box top at PLeft+32.5, the
        ' middle of the 65 mm label column. Without wrapping, the box spans PTop+224 to PTop+254.
        _currentY = _currentY + 10
        _startY = _currentY
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 15
        _currentText = Messages.kpe
        MS = aa.MeasureString(_currentText, F, 5000, stf)

        Mi = (SharedState.PLeft + 32.5) - (MS.Width / 2)
        Mh = _currentY - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Black, Mi, Mh)

        myPen.Width = 0.5

        _currentY = _currentY + 15
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        myPen.Width = 0.1
        aa.DrawLine(myPen, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)

        ' The normal exit releases the font, format and pen. Exit Sub is needed so control does
        ' not fall into ErrorHandle and draw its message on every page.
        F.Dispose()
        stf.Dispose()
        myPen.Dispose()
        Exit Sub

ErrorHandle:
        ' Reached only through On Error, and whatever was drawn before the error stays on the
        ' page. iqx is overprinted at 72 pt bold in silver. It is centred horizontally on a fixed
        ' x of 105 mm, which does not include PLeft, and vertically on PTop+140.
        kp = 72
        ' F is Nothing only when the error came before the first font was created, so it is
        ' disposed only if present. The same guard applies to stf and myPen below.
        If F IsNot Nothing Then F.Dispose()
        F = New Font(Messages.ә, kp, FontStyle.Bold)
        _currentText = Messages.iqx

        MS = aa.MeasureString(_currentText, F, 5000, stf)
        Mi = 105 - MS.Width / 2
        Mh = (SharedState.PTop + 140) - (MS.Height / 2)
        aa.DrawString(_currentText, F, Brushes.Silver, Mi, Mh)
        F.Dispose()
        If stf IsNot Nothing Then stf.Dispose()
        If myPen IsNot Nothing Then myPen.Dispose()

    End Sub


#End Region

End Class
End Namespace
