' Draws boxed page headings onto a GDI+ Graphics, with every coordinate in millimetres measured
' from SharedState.PLeft and SharedState.PTop. All three routines share one band layout. When
' SharedState.HokokusyoBango is 2, they draw a plain 10 mm band with rules above and below and 12
' pt left-aligned text. Otherwise they draw a grey-filled, fully outlined 180 by 10 mm box with
' centred 16 pt text. Each routine resets the shared fields _currentY and _startY from PTop, so
' _currentY ends at or below the band's bottom for whatever is drawn next on the page.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the heading band with text chosen by _sectionIndex, then a 9 pt label right-aligned
    ''' just under the band, then a 10.5 pt caption whose position depends on _layoutMode,
    ''' SharedState.DanperUMUchk and _leftOffset.
    ''' </summary>
    Private Sub DrawDiaphragmPlanHeading(ByVal g As Graphics)

        'ここでグラフィックを描く
        Dim b As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim f As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontZ As New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        Dim Point(2) As Point
        Point(0) = New Point(-3000, -3000)
        Point(1) = New Point(-1000, -3000)
        Point(2) = New Point(-2500, -500)

        Dim zz(4) As Single
        Dim X, Y As Single
        Dim strDwgfrm As New StringFormat()

        ' Millimetre page units make the literal sizes below (180 wide, 10 high, 0.3 pen) physical
        ' millimetres on the printed page.
        g.PageUnit = GraphicsUnit.Millimeter

        '保存欄見出し1
        If SharedState.HokokusyoBango = 2 Then
            f.Width = 0.3
            ' _startY keeps the band's top edge; the outlined branch later uses it to draw the
            ' side lines down to _currentY.
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 12, FontStyle.Regular)
            ' A _sectionIndex outside 1 to 3 matches none of these lines, so _currentText keeps
            ' whatever text the field last held and that text is drawn.
            If _sectionIndex = 1 Then _currentText = Messages.iyp()
            If _sectionIndex = 2 Then _currentText = Messages.iyq()
            If _sectionIndex = 3 Then _currentText = Messages.iyr()
            ' The 5000 mm layout width is far wider than the page, so the measured size is for a
            ' single unwrapped line.
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            X = SharedState.PLeft + 5
            ' This centres the text vertically in the 10 mm band; a measured height of 6 gives Y =
            ' top + 2.
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            f.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The grey rectangle is filled before the lines and text so that they paint on top of
            ' it.
            b.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            zz(1) = SharedState.PLeft
            zz(2) = _currentY
            zz(3) = 180
            zz(4) = 10
            g.FillRectangle(b, zz(1), zz(2), zz(3), zz(4))
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 16, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.iys()
            If _sectionIndex = 2 Then _currentText = Messages.iyt()
            If _sectionIndex = 3 Then _currentText = Messages.iyu()
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            ' This centres the text horizontally in the 180 mm band; a measured width of 60 gives
            ' X = PLeft + 60.
            X = SharedState.PLeft + ((180 - SSize.Width) / 2)
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The two vertical lines join the top and bottom rules into a closed box. The plain
            ' branch above draws only the horizontal rules.
            g.DrawLine(f, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(f, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        FontZ.Dispose()
        FontZ = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        _currentY = _currentY + 3
        _currentText = Messages.iry()
        Dim aSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
        X = SharedState.PLeft + 165 - aSize.Width
        Y = _currentY - aSize.Height / 2
        g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)


        'タイトル
        Dim KX, KY As Object
        FontZ.Dispose()
        FontZ = New Font(SharedState.InsatuFont, 10.5, FontStyle.Regular)

        ' KX and KY are late-bound Objects, so the sums below run on boxed numbers at runtime.
        f.Width = 0.2
        ' With _layoutMode 1, the caption sits 195 mm below PTop. It starts further left when
        ' DanperUMUchk is true. Otherwise it goes near X 300, 30 mm below the top.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                ' Offsets up to 5 pull the caption left by the offset, and larger offsets clamp
                ' it; for example, an offset of 3 gives KX 57, an offset of 5 gives 55, and an
                ' offset of 9 also gives 55.
                If _leftOffset <= 5 Then
                    KX = 60 - _leftOffset
                Else
                    KX = 55
                End If
                KY = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    KX = 22 - _leftOffset
                Else
                    KX = 17
                End If
                KY = SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                KX = 305 - _leftOffset
            Else
                KX = 300
            End If
            KY = SharedState.PTop + 30
        End If

        _currentText = Messages.iyv()
        aSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
        _currentY = KY + 3.5
        _currentText = Messages.iyw()
        X = KX + 10
        Y = _currentY - aSize.Height / 2
        g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

        ' Each GDI+ object created here is disposed before returning. The Graphics is left open
        ' because the caller owns it.
        FontZ.Dispose()
        b.Dispose()
        f.Dispose()
        strDwgfrm.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the same heading band as DrawDiaphragmPlanHeading with fixed text, without the caption or
    ''' label.
    ''' </summary>
    Private Sub DrawDiaphragmListTitle(ByVal g As Graphics)

        'ここでグラフィックを描く
        Dim b As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim f As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontZ As New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        Dim Point(2) As Point
        Point(0) = New Point(-3000, -3000)
        Point(1) = New Point(-1000, -3000)
        Point(2) = New Point(-2500, -500)

        Dim zz(4) As Single
        Dim X, Y As Single
        Dim strDwgfrm As New StringFormat()

        g.PageUnit = GraphicsUnit.Millimeter

        '保存欄見出し1
        If SharedState.HokokusyoBango = 2 Then
            f.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 12, FontStyle.Regular)
            ' The text is fixed here and does not depend on _sectionIndex, so _currentText always
            ' holds this string after the call.
            _currentText = Messages.iyn()
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            X = SharedState.PLeft + 5
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            f.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The grey fill is drawn before the outline, exactly as in the other routines, so the
            ' rules stay visible on top of it.
            b.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            zz(1) = SharedState.PLeft
            zz(2) = _currentY
            zz(3) = 180
            zz(4) = 10
            g.FillRectangle(b, zz(1), zz(2), zz(3), zz(4))
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 16, FontStyle.Regular)
            _currentText = Messages.iyo()
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            ' The same centring rule applies: X is PLeft plus half the space left over after the
            ' text width.
            X = SharedState.PLeft + ((180 - SSize.Width) / 2)
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            g.DrawLine(f, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(f, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' Nothing is drawn below the band, so on return _currentY is PTop + 10 in either branch.
        FontZ.Dispose()
        b.Dispose()
        f.Dispose()
        strDwgfrm.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the heading band alone with fixed texts iyl and iym. It leaves _startY at PTop and
    ''' _currentY at PTop + 10 for the content that follows.
    ''' </summary>
    Private Sub DrawSubtitleBlock(ByVal g As Graphics)

        'ここでグラフィックを描く
        Dim b As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim f As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontZ As New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        Dim Point(2) As Point
        Point(0) = New Point(-3000, -3000)
        Point(1) = New Point(-1000, -3000)
        Point(2) = New Point(-2500, -500)

        Dim zz(4) As Single
        Dim X, Y As Single
        Dim strDwgfrm As New StringFormat()

        g.PageUnit = GraphicsUnit.Millimeter

        '保存欄見出し1
        If SharedState.HokokusyoBango = 2 Then
            f.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 12, FontStyle.Regular)
            ' In the plain style the text starts 5 mm inside the left edge instead of being
            ' centred.
            _currentText = Messages.iyl()
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            X = SharedState.PLeft + 5
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            f.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            b.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            zz(1) = SharedState.PLeft
            zz(2) = _currentY
            zz(3) = 180
            zz(4) = 10
            ' The band is 180 mm wide and starts at PLeft, so PLeft + 180 must fit inside the
            ' printable width.
            g.FillRectangle(b, zz(1), zz(2), zz(3), zz(4))
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            FontZ.Dispose()
            FontZ = New Font(SharedState.InsatuFont, 16, FontStyle.Regular)
            _currentText = Messages.iym()
            Dim SSize = g.MeasureString(_currentText, FontZ, 5000, strDwgfrm)
            X = SharedState.PLeft + ((180 - SSize.Width) / 2)
            Y = _currentY + 5 - SSize.Height / 2
            g.DrawString(_currentText, FontZ, Brushes.Black, X, Y)

            _currentY = _currentY + 10
            g.DrawLine(f, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The side lines run from _startY to the new _currentY, closing the box exactly 10 mm
            ' tall.
            g.DrawLine(f, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(f, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' Disposal mirrors the other routines; FontZ is reassigned more than once, so each
        ' replaced font is disposed before the next is created.
        FontZ.Dispose()
        b.Dispose()
        f.Dispose()
        strDwgfrm.Dispose()
    End Sub
End Class
End Namespace
