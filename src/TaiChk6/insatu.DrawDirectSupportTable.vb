' Draws one section of a printed report in millimetre units: a 180 mm wide title band at the page
' top, then a small ruled table of ratios and captions below it. Page margins, the font name,
' option flags and the per-section ratio arrays come from SharedState. The fields _sectionIndex,
' _layoutMode and _leftOffset pick the title text and where the table sits. _currentY, _startY and
' _currentText change as drawing proceeds, so _currentY ends on the last text row. The font, pen,
' brush and StringFormat created here are disposed at the end.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' All coordinates below are millimetres because PageUnit is set before any drawing, so offsets
    ''' such as 180, 10 and 6 are page distances.
    ''' </summary>
    Private Sub DrawDirectSupportTable(ByVal Gps As Graphics)
        Dim PW As Object
        Dim PW2 As Object
        Dim HFont As Font
        Dim G3 As Integer
        Dim KF As Single
        Dim HbrushZ As SolidBrush
        Dim PenH As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim SF As New StringFormat()
        ' HbrushZ is only used to fill the grey header background in the non-2 report style; all
        ' text is drawn with Brushes.Black.
        HbrushZ = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        KF = 9
        HFont = New Font(SharedState.InsatuFont, KF, FontStyle.Regular)
        '' Point配列 -3000/-3000 , -1000, -3000 , -2500, -500
        Dim Ps() As Point = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim aid(4) As Single
        Gps.PageUnit = GraphicsUnit.Millimeter
        ' Report style 2 draws the title as plain left-aligned text between two rules, while every
        ' other style draws a grey, boxed band with the title centred.
        If SharedState.HokokusyoBango = 2 Then
            PenH.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            Gps.DrawLine(PenH, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            KF = 12
            HFont.Dispose()
            HFont = New Font(SharedState.InsatuFont, KF, FontStyle.Regular)

            ' Only sections 2 and 3 set a title; for any other _sectionIndex, _currentText keeps
            ' whatever the caller left in it and that text is drawn.
            If _sectionIndex = 2 Then
                _currentText = Messages.ikd()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ike()
            End If
            Dim Sisumoji As SizeF = Gps.MeasureString(_currentText, HFont, 5000, SF)
            Dim X22 As Single = SharedState.PLeft + 5
            ' Vertically centres the text in the 10 mm band: with a measured height of 5 mm, Y22 =
            ' band top + 5 − 2.5 = band top + 2.5.
            Dim Y22 As Single = _currentY + 5 - Sisumoji.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, X22, Y22)
            _currentY = _currentY + 10
            Gps.DrawLine(PenH, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            PenH.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The fill covers the same 180 × 10 mm rectangle that the rules drawn next outline, so
            ' it must come before the lines and text to stay underneath them.
            HbrushZ.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            aid(1) = SharedState.PLeft
            aid(2) = _currentY
            aid(3) = 180
            aid(4) = 10
            Gps.FillRectangle(HbrushZ, aid(1), aid(2), aid(3), aid(4))
            Gps.DrawLine(PenH, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Font

            KF = 16
            HFont.Dispose()
            HFont = New Font(SharedState.InsatuFont, KF, FontStyle.Regular)

            If _sectionIndex = 2 Then
                _currentText = Messages.ikf()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ikg()
            End If

            Dim Sisumoji As SizeF = Gps.MeasureString(_currentText, HFont, 5000, SF)
            ' Centres the title horizontally in the 180 mm band: a 60 mm wide title gives X22 =
            ' PLeft + 60.
            Dim X22 As Single = SharedState.PLeft + ((180 - Sisumoji.Width) / 2)
            Dim Y22 As Single = _currentY + 5 - Sisumoji.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, X22, Y22)

            _currentY = _currentY + 10
            Gps.DrawLine(PenH, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Only this style gets vertical side rules, closing the band from _startY down to the
            ' bottom rule into a box.
            Gps.DrawLine(PenH, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            Gps.DrawLine(PenH, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If

        ' Switches back to 9 pt for the table text; the title font from either branch is disposed
        ' first.
        KF = 9
        HFont.Dispose()
        HFont = New Font(SharedState.InsatuFont, KF, FontStyle.Regular)
        KF = 9
        HFont.Dispose()
        HFont = New Font(SharedState.InsatuFont, KF, FontStyle.Regular)
        PenH.Width = 0.2
        ' Chooses the table origin. PW is the left edge and PW2 sits 6 mm above the first table
        ' rule. Layout mode 1 puts it 195 mm below the page top, and any other mode puts it 30 mm
        ' down at about 300 mm across.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                ' This is PW = 60 − Min(_leftOffset, 5): an offset of 2 gives 58, and any offset
                ' above 5 stays at 55, so larger offsets never push the table further left than
                ' 55.
                If _leftOffset <= 5 Then
                    PW = (60 - _leftOffset)
                Else
                    PW = 55
                End If
                PW2 = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    PW = (22 - _leftOffset)
                Else
                    PW = 17
                End If
                PW2 = SharedState.PTop + 195
            End If
        Else
            ' Same clamp as above, based at 305: an offset of 0 gives 305 and anything over 5
            ' gives 300.
            If _leftOffset <= 5 Then
                PW = (305 - _leftOffset)
            Else
                PW = 300
            End If
            PW2 = SharedState.PTop + 30
        End If
        ' The normal table has 8 rules 6 mm apart from PW2+6 to PW2+48, giving 7 rows. Vertical
        ' rules at 0, 32 and 90 mm make a 32 mm caption column and a 58 mm value column.
        If SharedState.TaiShindanKOHO <> 3 Then
            For G3 = 1 To 8
                Gps.DrawLine(PenH, PW, PW2 + (G3 * 6), PW + 90, PW2 + (G3 * 6))
            Next
            Gps.DrawLine(PenH, PW, PW2 + 6, PW, PW2 + 48)
            Gps.DrawLine(PenH, PW + 32, PW2 + 6, PW + 32, PW2 + 48)
            Gps.DrawLine(PenH, PW + 90, PW2 + 6, PW + 90, PW2 + 48)
        Else
            ' Method 3 gets a shorter grid: 5 rules from PW2+6 to PW2+30, giving 4 rows with the
            ' same column rules.
            For G3 = 1 To 5
                Gps.DrawLine(PenH, PW, PW2 + (G3 * 6), PW + 90, PW2 + (G3 * 6))
            Next
            Gps.DrawLine(PenH, PW, PW2 + 6, PW, PW2 + 30)
            Gps.DrawLine(PenH, PW + 32, PW2 + 6, PW + 32, PW2 + 30)
            Gps.DrawLine(PenH, PW + 90, PW2 + 6, PW + 90, PW2 + 30)
        End If

        ' PW2 + 9 is the middle of the first row, which runs from PW2+6 to PW2+12. Each later "+
        ' 6" moves to the middle of the next row, and each string is raised by half its measured
        ' height so it sits centred on that line.
        _currentY = PW2 + 3
        _currentY = _currentY + 6
        Dim XS As Single
        Dim YS As Single
        _currentText = Messages.ikh()
        Dim Sisu4 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
        XS = PW + 3
        YS = _currentY - Sisu4.Height / 2
        Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

        ''X軸
        _currentText = Messages.iki() & Format(SharedState.TyokaKabeRituX(_sectionIndex - 1), Messages.ieo())
        ' Left-pads the formatted value to ten characters before right-alignment. This requires
        ' the text to be at most ten characters, because Space with a negative count raises an
        ' exception.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        Dim Sisu5 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
        ' Right-aligns the X-direction value so it ends 53 mm from the table's left edge. The Y
        ' value below ends at 80 mm, so both share the first row beside its caption.
        XS = PW + 53 - Sisu5.Width
        YS = _currentY - Sisu5.Height / 2
        Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

        ''Y軸
        _currentText = Messages.ikj() & Format(SharedState.TyokaKabeRituY(_sectionIndex - 1), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        Dim Sisu6 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
        XS = PW + 80 - Sisu6.Width
        YS = _currentY - Sisu6.Height / 2
        Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

        ' The normal method fills six of the seven grid rows: the ratio row, a pillar-ratio row,
        ' then four caption rows whose second text starts at PW+35, just right of the divider at
        ' PW+32. The seventh grid row is left empty.
        If SharedState.TaiShindanKOHO <> 3 Then
            _currentY = _currentY + 6
            _currentText = Messages.ikk()
            Dim Sisu7 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu7.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            ' The pillar ratio is padded and right-aligned to the same 53 mm edge as the
            ' X-direction wall ratio in the row above, so the two values line up in one column.
            _currentText = Format(SharedState.TyokaHasiraRitu(_sectionIndex - 1), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            Dim Sisu3 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 53 - Sisu3.Width
            YS = _currentY - Sisu3.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.ikl()
            Dim Sisu8 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu8.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.qia()
            Dim Sisu11 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu11.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.ikm()
            Dim Sisu9 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu9.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.ikn()
            Dim Sisu10 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu10.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.iko()
            Dim Sisu12 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu12.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.ikp()
            Dim Sisu13 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu13.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.ikq()
            Dim Sisu14 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu14.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)
            _currentText = Messages.ikr()
            Dim Sisu15 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu15.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.iks()
            Dim Sisu16 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu16.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)
            _currentText = Messages.ikt()
            Dim Sisu17 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu17.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)
        Else
            ' Method 3 fills all four of its grid rows: the ratio row above plus three caption
            ' pairs. Two of these pairs come from the same message functions the normal branch
            ' uses for its later rows.
            _currentY = _currentY + 6
            _currentText = Messages.iku()
            Dim Sisu8 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu8.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.ikv()
            Dim Sisu11 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu11.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.iko()
            Dim Sisu9 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu9.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.ikp()
            Dim Sisu10 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu10.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentY = _currentY + 6
            _currentText = Messages.iks()
            Dim Sisu12 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 3
            YS = _currentY - Sisu12.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)

            _currentText = Messages.ikt()
            Dim Sisu13 As SizeF = Gps.MeasureString(_currentText, HFont, 1000, SF)
            XS = PW + 35
            YS = _currentY - Sisu13.Height / 2
            Gps.DrawString(_currentText, HFont, Brushes.Black, XS, YS)
        End If
        ' The objects disposed here are the ones this method created. HFont is the last 9 pt
        ' instance, because every earlier font was disposed before it was replaced.
        HFont.Dispose()
        SF.Dispose()
        PenH.Dispose()
        HbrushZ.Dispose()
    End Sub
End Class
End Namespace
