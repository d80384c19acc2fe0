' Draws the heading blocks of a printed report page onto a Graphics, with positions measured in
' millimetres from SharedState.PLeft and SharedState.PTop. SharedState.HokokusyoBango picks the
' style. A value of 2 gives a band marked only by top and bottom rules, with a left-indented 12pt
' title. Any other value gives a grey-filled, fully boxed band with a centred 16pt title. The band
' drawers share the _currentY, _startY and _currentText fields, and leave _currentY at the band's
' bottom edge for later drawing.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the 10 mm header band, then three 8pt caption lines just below it. The caption lines
    ''' are positioned as offsets from _currentY and do not advance it.
    ''' </summary>
    Private Sub DrawDiagnosisBlock(ByVal dg As System.Drawing.Graphics)
        Dim pn As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim cb As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sz As Single = 9
        Dim zu As New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
        Dim pt(2) As Point
        Dim SX, SY As Single

        Dim st As New StringFormat
        Dim ss As SizeF
        Dim p0, p1, p2 As Point
        Dim ary(4) As Single

        p0 = New Point(-3000, -3000)
        p1 = New Point(-1000, -3000)
        p2 = New Point(-2500, -500)

        pt(0) = p0
        pt(1) = p1
        pt(2) = p2
        ' Every coordinate below, including the 181 frame width and the 10 band height, is read as
        ' millimetres because of this unit.
        dg.PageUnit = GraphicsUnit.Millimeter '単位をミリメートル

        ' A value of 2 gives the open style with no fill and no side lines; every other value
        ' takes the boxed branch.
        If SharedState.HokokusyoBango = 2 Then
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
            sz = 12
            zu.Dispose()
            zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
            _currentText = Messages.ixy()
            ss = dg.MeasureString(_currentText, zu, 5000, st) 'テキストの横幅、高さを計測
            SX = SharedState.PLeft + 5
            ' This centres the text vertically in the 10 mm band: a 6 mm tall string gives SY =
            ' band top + 2.
            SY = _currentY + 5 - ss.Height / 2
            dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
            ' The bottom rule is drawn at the advanced _currentY, so the band is exactly 10 mm
            ' tall.
            _currentY = _currentY + 10
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        Else
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            '白塗りつぶし
            cb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' Index 0 of ary is never used. The grey rectangle is filled before the rules are
            ' drawn, so the rules stay visible on top of it.
            ary(1) = SharedState.PLeft
            ary(2) = _currentY
            ary(3) = 181
            ary(4) = 10
            dg.FillRectangle(cb, ary(1), ary(2), ary(3), ary(4))
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
            sz = 16
            zu.Dispose()
            zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
            _currentText = Messages.ixz()
            ss = dg.MeasureString(_currentText, zu, 5000, st) 'テキストの横幅、高さを計測
            ' This centres the title across the 181 mm width: a 61 mm wide string gives SX = PLeft
            ' + 60.
            SX = SharedState.PLeft + ((181 - ss.Width) / 2)
            SY = _currentY + 5 - ss.Height / 2
            dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
            _currentY = _currentY + 10
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)

            ' The side lines run from _startY to the band's bottom, which closes the box only in
            ' this branch.
            dg.DrawLine(pn, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            dg.DrawLine(pn, CSng(SharedState.PLeft + 181), _startY, CSng(SharedState.PLeft + 181), _currentY)
        End If
        sz = 8
        zu.Dispose()
        zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

        ' If TaiShindan is neither 1 nor 2, _currentText keeps the band title that was assigned
        ' above.
        If SharedState.TaiShindan = 1 Then
            _currentText = Messages.iya()
        ElseIf SharedState.TaiShindan = 2 Then
            _currentText = Messages.iyb()
        End If

        ss = dg.MeasureString(_currentText, zu, 6000, st)
        ' The first caption line ends 3 mm inside the right frame edge. The same SX is reused for
        ' the next two lines, so they share its left edge rather than being right-aligned on their
        ' own.
        SX = SharedState.PLeft + 178 - ss.Width
        ' The three lines are centred 3, 6 and 9 mm below the band, and all use the first line's
        ' measured height.
        SY = _currentY + 3 - ss.Height / 2
        dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)

        SY = _currentY + 6 - ss.Height / 2
        If SharedState.TaiShindan = 1 Then
            _currentText = Messages.iyc()
        ElseIf SharedState.TaiShindan = 2 Then
            _currentText = Messages.iyd()
        End If
        dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)

        SY = _currentY + 9 - ss.Height / 2
        _currentText = Messages.iye()
        dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
        zu.Dispose()
        st.Dispose()
        cb.Dispose()
        pn.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the same header band as DrawDiagnosisBlock, but chooses the title from _sectionIndex
    ''' and adds no caption lines below it.
    ''' </summary>
    Private Sub DrawVariantBlock(ByVal dg As System.Drawing.Graphics)
        Dim pn As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim cb As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sz As Single = 9
        Dim zu As New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
        Dim pt(2) As Point
        Dim SX, SY As Single

        Dim st As New StringFormat
        Dim ss As SizeF
        Dim p0, p1, p2 As Point
        Dim ary(4) As Single

        p0 = New Point(-3000, -3000)
        p1 = New Point(-1000, -3000)
        p2 = New Point(-2500, -500)

        pt(0) = p0
        pt(1) = p1
        pt(2) = p2
        dg.PageUnit = GraphicsUnit.Millimeter '単位をミリメートル

        If SharedState.HokokusyoBango = 2 Then
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
            sz = 12
            zu.Dispose()
            zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
            ' A _sectionIndex outside 1 to 3 matches none of these tests, so whatever _currentText
            ' already held is measured and drawn.
            If (_sectionIndex = 1) Then
                _currentText = Messages.ixs()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.ixt()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ixu()
            End If

            ss = dg.MeasureString(_currentText, zu, 5000, st) 'テキストの横幅、高さを計測
            SX = SharedState.PLeft + 5
            SY = _currentY + 5 - ss.Height / 2
            dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
            _currentY = _currentY + 10
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        Else
            pn.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            '白塗りつぶし
            cb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ary(1) = SharedState.PLeft
            ary(2) = _currentY
            ary(3) = 181
            ary(4) = 10
            dg.FillRectangle(cb, ary(1), ary(2), ary(3), ary(4))
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
            sz = 16
            zu.Dispose()
            zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
            If (_sectionIndex = 1) Then
                _currentText = Messages.ixv()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.ixw()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.ixx()
            End If

            ss = dg.MeasureString(_currentText, zu, 5000, st) 'テキストの横幅、高さを計測
            SX = SharedState.PLeft + ((181 - ss.Width) / 2)
            SY = _currentY + 5 - ss.Height / 2
            dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
            _currentY = _currentY + 10
            dg.DrawLine(pn, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)

            dg.DrawLine(pn, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            dg.DrawLine(pn, CSng(SharedState.PLeft + 181), _startY, CSng(SharedState.PLeft + 181), _currentY)
        End If
        zu.Dispose()
        st.Dispose()
        cb.Dispose()
        pn.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a 12pt title 2 mm below PTop, centred across 170 mm instead of the 181 mm frame. It
    ''' does not set PageUnit or _currentY, so its offsets are in whatever unit dg already uses.
    ''' </summary>
    Private Sub DrawTitle(ByVal dg As System.Drawing.Graphics)
        Dim sz As Single = 9
        Dim zu As New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

        Dim st As New StringFormat
        Dim ss As SizeF
        Dim SX, SY As Single

        sz = 12 ' 文字のサイズ
        zu.Dispose()
        zu = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
        _currentText = Messages.ixr()
        ' The layout width of 1000 only limits wrapping; the centring uses the measured width.
        ss = dg.MeasureString(_currentText, zu, 1000, st) 'テキストの横幅、高さを計測
        SX = SharedState.PLeft + ((170 - ss.Width) / 2)
        SY = SharedState.PTop + 2
        dg.DrawString(_currentText, zu, Brushes.Black, SX, SY)
        zu.Dispose()
        st.Dispose()
    End Sub
End Class
End Namespace
