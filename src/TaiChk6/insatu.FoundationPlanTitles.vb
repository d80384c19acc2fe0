' Draws a page's title header onto a Graphics surface measured in millimetres, in two variants
' that share one sequence of steps. Each variant draws a 180 mm wide title band at
' SharedState.PTop. It then scans SharedState.CadData for a flagged row of the current section and
' prints a caption under the band. It prints a note only when a flagged row was found and the
' section's Check非木造割増1 or Check非木造割増2 box on maincad is unchecked. Both read and write the form's
' _currentY, _startY, _currentText and _lastState fields, so later drawing continues from the
' _currentY they leave.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the title band, the caption and, when it applies, a note whose position depends on
    ''' _layoutMode and SharedState.DanperUMUchk. It leaves _currentY 3 mm below the band, or at pn
    ''' + 3.5 when the note is drawn, and sets _lastState to 4.
    ''' </summary>
    Private Sub DrawLayoutWithDanper(ByVal e As System.Drawing.Graphics)

        Dim kari(1), pz(1) As Object
        Dim X As Integer
        Dim pp As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim pr As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim g As Single = 9
        Dim mf As New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        Dim pck As Single
        Dim pcj As Single
        Dim form1 As New StringFormat()
        Dim kusabi() As Point = New Point(2) {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}

        Dim myRectf As SizeF
        Dim pm, pn As Object
        Dim dr(4) As Single

        ' All coordinates and pen widths below are millimetres, so 180 is the band width and 10 is
        ' its height.
        e.PageUnit = GraphicsUnit.Millimeter

        ' Report number 2 gets an unshaded band with a 12 pt title at the left; any other value
        ' gets a grey, boxed band with a centred 16 pt title.
        If SharedState.HokokusyoBango = 2 Then
            pp.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Each size change disposes the old Font before creating the next one, so only the
            ' last font needs disposing at the end.
            g = 12
            mf.Dispose()
            mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

            ' Only section 1 sets the title text; for any other section the band shows whatever
            ' _currentText holds on entry.
            If _sectionIndex = 1 Then _currentText = Messages.jaf()

            myRectf = e.MeasureString(_currentText, mf, 5000, form1)
            pck = SharedState.PLeft + 5
            ' The band's midline is 5 mm down, and subtracting half the measured text height
            ' centres the text vertically in the 10 mm band.
            pcj = _currentY + 5 - myRectf.Height / 2
            e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            _currentY = _currentY + 10
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            pp.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            ' The grey fill (208 on each channel) is drawn before the rules so the lines stay on
            ' top of it.
            pr.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            dr(1) = SharedState.PLeft
            dr(2) = _currentY
            dr(3) = 180
            dr(4) = 10
            e.FillRectangle(pr, dr(1), dr(2), dr(3), dr(4))
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g = 16
            mf.Dispose()
            mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.jag()

            myRectf = e.MeasureString(_currentText, mf, 5000, form1)
            ' Horizontal centring: a title 60 mm wide starts at PLeft + 60, leaving 60 mm on each
            ' side.
            pck = SharedState.PLeft + (180 - myRectf.Width) / 2
            pcj = _currentY + 5 - myRectf.Height / 2
            e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            _currentY = _currentY + 10
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Side lines from _startY to the lower rule close the box; the report-2 branch draws
            ' no side lines.
            e.DrawLine(pp, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            e.DrawLine(pp, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If
        ' kaisuu becomes 1 at the first CadData row (rows 1 to LineCount) whose column 8 equals
        ' _sectionIndex, column 0 is 4 and column 26 is 1. Val reads non-numeric cells as 0, so
        ' such cells never pass the 4 and 1 tests.
        Dim kaisuu As Integer = 0
        For X = 1 To SharedState.LineCount
            If Val(SharedState.CadData(X, 8)) = _sectionIndex And Val(SharedState.CadData(X, 0)) = 4 Then
                If Val(SharedState.CadData(X, 26)) = 1 Then
                    kaisuu = 1
                    Exit For
                End If
            End If
        Next

        g = 9
        mf.Dispose()
        mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        ' The caption sits 3 mm below the band with its right edge at PLeft + 165, which is 15 mm
        ' in from the band's right end.
        _currentY = _currentY + 3
        _currentText = Messages.iry()

        myRectf = e.MeasureString(_currentText, mf, 5000, form1)
        pck = SharedState.PLeft + (180 - 15) - myRectf.Width
        pcj = _currentY - myRectf.Height / 2
        e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)


        g = 9
        mf.Dispose()
        mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        pp.Width = 0.2
        ' pm is the note's horizontal reference: 60 or 22 in layout mode 1 depending on
        ' DanperUMUchk, otherwise 305, each reduced by _leftOffset capped at 5. For example, an
        ' offset of 3 gives 57, 19 or 302, and an offset of 8 gives 55, 17 or 300. pn is 195 mm
        ' below PTop in mode 1, else 30 mm.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    pm = 60 - _leftOffset
                Else
                    pm = 60 - 5
                End If

                pn = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    pm = 22 - _leftOffset
                Else
                    pm = 22 - 5
                End If

                pn = SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                pm = 305 - _leftOffset
            Else
                pm = 305 - 5
            End If

            pn = SharedState.PTop + 30
        End If

        ' The first two branches are empty, so a checked box for the current section suppresses
        ' the note.
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
        ElseIf _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
        Else

            If kaisuu <> 0 Then
                ' The height used for vertical centring comes from measuring Messages.iyv(), while
                ' the string actually drawn is Messages.jah().
                _currentText = Messages.iyv()
                myRectf = e.MeasureString(_currentText, mf, 5000, form1)
                ' _currentY moves to the note row here, so later drawing continues from pn + 3.5
                ' instead of from the caption row.
                _currentY = pn + 3.5
                _currentText = Messages.jah()
                pck = pm + 10
                pcj = _currentY - myRectf.Height / 2
                e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            End If
        End If
        ' The fonts, format, brush and pen are released on every path through the method.
        _lastState = 4
        mf.Dispose()
        form1.Dispose()
        pr.Dispose()
        pp.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the same band, flag scan and caption as DrawLayoutWithDanper. The note, however,
    ''' always uses the 305 mm reference and sits on the caption row, so _currentY always ends 3 mm
    ''' below the band.
    ''' </summary>
    Private Sub DrawLayoutSimple(ByVal e As System.Drawing.Graphics)

        Dim kari(1), pz(1) As Object
        Dim X As Integer
        Dim pp As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim pr As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim g As Single = 9
        Dim mf As New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        Dim pck As Single
        Dim pcj As Single
        Dim form1 As New StringFormat()
        Dim kusabi() As Point = New Point(2) {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}

        Dim myRectf As SizeF
        Dim pm As Object
        Dim dr(4) As Single

        e.PageUnit = GraphicsUnit.Millimeter

        If SharedState.HokokusyoBango = 2 Then
            pp.Width = 0.3
            _currentY = SharedState.PTop
            ' _startY keeps the band top so the boxed variant can draw its side lines down to the
            ' lower rule.
            _startY = _currentY
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g = 12
            mf.Dispose()
            mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

            If _sectionIndex = 1 Then _currentText = Messages.jaf()

            myRectf = e.MeasureString(_currentText, mf, 5000, form1)
            pck = SharedState.PLeft + 5
            pcj = _currentY + 5 - myRectf.Height / 2
            e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            _currentY = _currentY + 10
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            pp.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            pr.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            dr(1) = SharedState.PLeft
            dr(2) = _currentY
            dr(3) = 180
            dr(4) = 10
            e.FillRectangle(pr, dr(1), dr(2), dr(3), dr(4))
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g = 16
            mf.Dispose()
            mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.jag()

            myRectf = e.MeasureString(_currentText, mf, 5000, form1)
            pck = SharedState.PLeft + (180 - myRectf.Width) / 2
            pcj = _currentY + 5 - myRectf.Height / 2
            e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            _currentY = _currentY + 10
            e.DrawLine(pp, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            e.DrawLine(pp, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            e.DrawLine(pp, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If
        ' Stops at the first matching CadData row; one match is enough to allow the note.
        Dim kaisuu As Integer = 0
        For X = 1 To SharedState.LineCount
            If Val(SharedState.CadData(X, 8)) = _sectionIndex And Val(SharedState.CadData(X, 0)) = 4 Then
                If Val(SharedState.CadData(X, 26)) = 1 Then
                    kaisuu = 1
                    Exit For
                End If
            End If
        Next

        g = 9
        mf.Dispose()
        mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        _currentY = _currentY + 3
        _currentText = Messages.iry()

        myRectf = e.MeasureString(_currentText, mf, 5000, form1)
        pck = SharedState.PLeft + (180 - 15) - myRectf.Width
        pcj = _currentY - myRectf.Height / 2
        e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)

        g = 9
        mf.Dispose()
        mf = New Font(SharedState.InsatuFont, g, FontStyle.Regular)

        pp.Width = 0.2
        ' The offset is capped at 5: an _leftOffset of 2 gives 303, and anything above 5 gives
        ' 300.
        If _leftOffset <= 5 Then
            pm = 305 - _leftOffset
        Else
            pm = 305 - 5
        End If

        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
        ElseIf _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
        Else

            ' There is no separate row here, so the note shares the caption's _currentY and is
            ' centred using the height of Messages.iyv().
            If kaisuu <> 0 Then
                _currentText = Messages.iyv()
                myRectf = e.MeasureString(_currentText, mf, 5000, form1)

                _currentText = Messages.jah()
                pck = pm + 10
                pcj = _currentY - myRectf.Height / 2
                e.DrawString(_currentText, mf, Brushes.Black, pck, pcj)
            End If
        End If

        _lastState = 4
        mf.Dispose()
        form1.Dispose()
        pr.Dispose()
        pp.Dispose()

    End Sub
End Class
End Namespace
