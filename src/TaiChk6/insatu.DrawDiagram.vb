' Prints a section heading band and, beneath it, a small ruled table of rates and labels onto the
' supplied Graphics surface. The heading style depends on SharedState.HokokusyoBango, and the
' table has four rows unless SharedState.TaiShindanKOHO is 3, in which case it has two.
' _sectionIndex picks the heading texts and which element of the SharedState rate arrays is
' printed. The method uses the class fields _currentY, _startY and _currentText as a cursor and
' scratch text, and leaves _currentY at the centre of the last table row it fills.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    Private Sub DrawDiagram(ByVal g As Graphics)
        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim br As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim f_size As Single = 9.0
        Dim a_fontp As New Font(SharedState.InsatuFont, f_size, FontStyle.Regular)

        Dim flz As System.Drawing.StringFormat = New StringFormat

        Dim fpos() As Point = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim aspoint(4) As Single
        Dim lpoly(1) As Object
        Dim hpoly(1) As Object
        Dim mjikan As SizeF
        Dim wx, wy As Single


        ' With report number 2 the heading is a plain band: 12-point text left-aligned 5 units in
        ' from PLeft, between two 180-wide rules 10 units apart, with no fill and no side rules.
        If SharedState.HokokusyoBango = 2 Then

            p.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            f_size = 12.0
            ' Each size change disposes the previous Font before replacing it, so only one font
            ' object is held at a time.
            a_fontp.Dispose()
            a_fontp = New Font(SharedState.InsatuFont, f_size, FontStyle.Regular)
            ' Only section indices 2 and 3 set a heading; any other value leaves _currentText as
            ' the previous caller left it.
            If _sectionIndex = 2 Then
                _currentText = Messages.ikd
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ike
            End If
            mjikan = g.MeasureString(_currentText, a_fontp, 5000, flz)
            wx = SharedState.PLeft + 5
            ' Adding 5 and subtracting half the measured height centres the text vertically in the
            ' 10-unit band.
            wy = _currentY + 5 - mjikan.Height / 2
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentY = _currentY + 10
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        Else
            p.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The other heading style fills the 180 by 10 band light grey before drawing the
            ' rules, so the fill sits underneath the lines and text.
            br.Color = (ColorTranslator.FromOle(RGB(208, 208, 208)))
            aspoint(1) = SharedState.PLeft
            aspoint(2) = _currentY
            aspoint(3) = 180
            aspoint(4) = 10
            g.FillRectangle(br, aspoint(1), aspoint(2), aspoint(3), aspoint(4))
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            f_size = 16.0
            a_fontp.Dispose()
            a_fontp = New Font(SharedState.InsatuFont, f_size, FontStyle.Regular)
            If _sectionIndex = 2 Then
                _currentText = Messages.ikf
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ikg
            End If
            mjikan = g.MeasureString(_currentText, a_fontp, 5000, flz)
            ' The title is centred horizontally in the 180-wide band; for example, a measured
            ' width of 60 puts its left edge at PLeft + 60.
            wx = SharedState.PLeft + (180 - mjikan.Width) / 2
            wy = _currentY + 5 - mjikan.Height / 2
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentY = _currentY + 10
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' The two side rules join the top and bottom rules, using _startY saved before
            ' _currentY advanced, so the band becomes a closed box.
            g.DrawLine(p, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)
        End If

        f_size = 9.0
        a_fontp.Dispose()
        a_fontp = New Font(SharedState.InsatuFont, f_size, FontStyle.Regular)
        p.Width = 0.2
        Dim yokoo As Object
        ' yokoo is the table's reference x. An offset of 3 gives 263 - 3 = 260, and any offset
        ' above 5 gives 258, so both branches give 258 at an offset of exactly 5.
        If _leftOffset <= 5 Then
            yokoo = 263 - _leftOffset
        Else
            yokoo = 258
        End If
        ' yokoo and tatemv are declared as Object, so the arithmetic on them and the CallByName
        ' arguments are resolved at run time.
        Dim tatemv As Object = SharedState.PTop + 2

        If SharedState.TaiShindanKOHO <> 3 Then
            ' The five horizontal rules, 6 units apart, make four rows spanning tatemv to tatemv +
            ' 24. Each is drawn by calling, on g, the method named by Messages.iek with the pen
            ' and two end points.
            For i As Integer = 0 To 4
                CallByName(g, Messages.iek, CallType.Method, p, yokoo - 60, tatemv + i * 6, yokoo + 120, tatemv + i * 6)
            Next i

            ' The column rules sit at yokoo - 60, - 28, + 30, + 31, + 63 and + 120. The rules at +
            ' 30 and + 31 lie one unit apart and so print as a doubled line between the two halves
            ' of the table.
            CallByName(g, Messages.iek, CallType.Method, p, yokoo - 60, tatemv, yokoo - 60, tatemv + 24)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo - 28, tatemv, yokoo - 28, tatemv + 24)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 30, tatemv, yokoo + 30, tatemv + 24)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 31, tatemv, yokoo + 31, tatemv + 24)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 63, tatemv, yokoo + 63, tatemv + 24)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 120, tatemv, yokoo + 120, tatemv + 24)

        Else
            ' With TaiShindanKOHO equal to 3, only three rules are drawn, giving two rows. Every
            ' column rule stops at tatemv + 12 so it matches the shorter grid.
            For i As Integer = 0 To 2
                CallByName(g, Messages.iek, CallType.Method, p, yokoo - 60, tatemv + i * 6, yokoo + 120, tatemv + i * 6)
            Next i

            CallByName(g, Messages.iek, CallType.Method, p, yokoo - 60, tatemv, yokoo - 60, tatemv + 12)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo - 28, tatemv, yokoo - 28, tatemv + 12)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 30, tatemv, yokoo + 30, tatemv + 12)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 31, tatemv, yokoo + 31, tatemv + 12)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 63, tatemv, yokoo + 63, tatemv + 12)

            CallByName(g, Messages.iek, CallType.Method, p, yokoo + 120, tatemv, yokoo + 120, tatemv + 12)

        End If

        ' tatemv + 3 is the vertical centre of the first 6-unit row. Each later text is placed at
        ' _currentY minus half its measured height so it is centred on that line.
        _currentY = tatemv + 3
        _currentText = Messages.ikh
        mjikan = g.MeasureString(_currentText, a_fontp, 3000, flz)
        wx = yokoo - 57
        wy = (_currentY - mjikan.Height / 2)
        g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

        ' The X rate for the section is read at index _sectionIndex - 1, so _sectionIndex must be
        ' at least 1. The label and the value formatted with Messages.ieo form one string.
        _currentText = Messages.iki & Format(SharedState.TyokaKabeRituX(_sectionIndex - 1), Messages.ieo)
        ' Left-padding to 10 characters requires the formatted string to be at most 10 characters
        ' long; a longer string gives Space a negative count, which throws.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
        ' Subtracting the measured width right-aligns the string so that it ends at yokoo - 7. For
        ' example, a width of 20 starts it at yokoo - 27.
        wx = yokoo - 7 - mjikan.Width
        wy = (_currentY - mjikan.Height / 2)
        g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

        _currentText = Messages.ikj & Format(SharedState.TyokaKabeRituY(_sectionIndex - 1), Messages.ieo)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
        ' The Y rate is right-aligned to end at yokoo + 20, inside the column that closes at the
        ' doubled rule.
        wx = yokoo + 20 - mjikan.Width
        wy = (_currentY - mjikan.Height / 2)
        g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

        If SharedState.TaiShindanKOHO <> 3 Then


            ' Only in the four-row layout does the first row also carry a label at yokoo + 33 and
            ' the section's column rate right-aligned to end at yokoo + 81.
            _currentText = Messages.ikk
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 33
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Format(SharedState.TyokaHasiraRitu(_sectionIndex - 1), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 81 - mjikan.Width
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

            ' Each 6-unit step moves the cursor to the centre of the next grid row. Text x
            ' positions of -57, -25, +33 and +65 each sit 3 units right of a column rule.
            _currentY = _currentY + 6

            _currentText = Messages.ikl
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 57
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.qia
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 25
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

            _currentY = _currentY + 6

            _currentText = Messages.ikm
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 57
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikn
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 25
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.iko
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 33
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikp
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 65
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)


            _currentY = _currentY + 6

            _currentText = Messages.ikq
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 57
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikr
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 25
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.iks
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 33
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikt
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 65
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)


        Else
            ' In the two-row layout, the labels that the four-row layout places in its second row
            ' go into the right-hand columns of the first row, and the bottom row holds four
            ' labels.
            _currentText = Messages.ikl
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 33
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.qia
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 65
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)

            _currentY = _currentY + 6

            _currentText = Messages.iko
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 57
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikp
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo - 25
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.iks
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 33
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
            _currentText = Messages.ikt
            mjikan = g.MeasureString(_currentText, a_fontp, 1000, flz)
            wx = yokoo + 65
            wy = (_currentY - mjikan.Height / 2)
            g.DrawString(_currentText, a_fontp, Brushes.Black, wx, wy)
        End If

        ' The font, brush and pen are created by this method and disposed here. Brushes.Black is a
        ' shared system brush, so it is not disposed.
        a_fontp.Dispose()
        br.Dispose()
        p.Dispose()
    End Sub

End Class
End Namespace
