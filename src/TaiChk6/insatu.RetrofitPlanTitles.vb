' Draws the heading block of a retrofit plan print page onto a Graphics measured in millimetres.
' Both routines share form fields with the rest of the class: they reset _currentY and _startY
' from SharedState.PTop and advance _currentY downward as each row is drawn. They read
' _sectionIndex, _layoutMode and _leftOffset to choose text and note positions, and set _lastState
' to 2 at the end. SharedState.HokokusyoBango picks the style: when it is 2, a plain title sits
' between two rules; otherwise a grey band holds a centred title inside a box.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawRetrofitPlanHeading(ByVal g As Graphics)
        'ペン設定
        Dim pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        'フォント設定
        Dim m As Single = 9
        ' The 9 pt font is replaced before the title is drawn; each replacement disposes the
        ' previous Font first, so only one font handle is held at a time.
        Dim ft As New Font(SharedState.InsatuFont, m, FontStyle.Regular)

        Dim sf As StringFormat = New StringFormat

        '塗り潰したいポリゴンの各頂点座標
        Dim pts As Point() = New Point(2) {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim sz As System.Drawing.SizeF
        Dim array(4) As Single

        'グラフィックスオブジェクトの単位を設定
        g.PageUnit = GraphicsUnit.Millimeter

        ' A value of 2 selects the unfilled style with a left-aligned 12 pt title; any other value
        ' selects the grey band with a centred 16 pt title.
        If SharedState.HokokusyoBango = 2 Then

            '塗果つぶしなし
            pen1.Width = 0.3
            ' The top of the band is saved in _startY so the filled branch can draw its vertical
            ' sides from top to bottom.
            _currentY = SharedState.PTop
            _startY = _currentY
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            m = 12
            ft.Dispose()
            ft = New Font(SharedState.InsatuFont, m, FontStyle.Regular)
            ' Only section indexes 1 to 3 set the title; any other value leaves _currentText as it
            ' was, so whatever text was last stored there is drawn.
            If _sectionIndex = 1 Then _currentText = Messages.jap()
            If _sectionIndex = 2 Then _currentText = Messages.jaq()
            If _sectionIndex = 3 Then _currentText = Messages.jar()
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            Dim pp4 As Single = SharedState.PLeft + 5
            ' Centres the text vertically in the 10 mm row; e.g. a 6 mm text height puts its top
            ' at _currentY + 2.
            Dim pp5 As Single = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp4, pp5)
            ' The row is 10 mm tall, so the second rule and later content start 10 mm below PTop.
            _currentY = _currentY + 10
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            '塗果つぶし
            pen1.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' Light grey fill for the band, drawn before the rules and text so they stay visible
            ' on top of it.
            sb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' Elements 1 to 4 hold the band's left, top, width and height: a 180 mm by 10 mm
            ' rectangle starting at PLeft, PTop.
            array(1) = CSng(SharedState.PLeft)
            array(2) = _currentY
            array(3) = 180
            array(4) = 10
            g.FillRectangle(sb, array(1), array(2), array(3), array(4))
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            m = 16
            ft.Dispose()
            ft = New Font(SharedState.InsatuFont, m, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.jas()
            If _sectionIndex = 2 Then _currentText = Messages.qie()
            If _sectionIndex = 3 Then _currentText = Messages.jat()
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            ' Centres the title across the 180 mm band; e.g. a 60 mm wide title starts at PLeft +
            ' 60.
            Dim pp4 As Single = SharedState.PLeft + (180 - sz.Width) / 2
            Dim pp5 As Single = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp4, pp5)
            _currentY = _currentY + 10
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            '縦線
            g.DrawLine(pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            '縦線
            g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If

        ft.Dispose()
        ft = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        ' Moves 3 mm below the band's lower rule; the next line of text is centred vertically on
        ' this position.
        _currentY = _currentY + 3
        _currentText = Messages.iry()
        sz = g.MeasureString(_currentText, ft, 5000, sf)
        ' Right-aligns the text so it ends 165 mm from PLeft; e.g. a 40 mm wide string starts at
        ' PLeft + 125.
        Dim pp3 As Single = SharedState.PLeft + 165 - sz.Width
        Dim pp1 As Single = _currentY - sz.Height / 2
        g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)

        'フォント設定
        ft.Dispose()
        ft = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)

        pen1.Width = 0.2
        Dim kk As Integer
        Dim p1 As Integer


        ' kk is the x base for the notes, which are drawn at kk + 10; p1 is their vertical anchor.
        ' A _leftOffset of 5 or less is subtracted from a fixed base, and anything larger uses
        ' base minus 5. Example: layout 1 with no damper and _leftOffset 3 gives kk = 57, so the
        ' notes start at x = 67.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    kk = 60 - _leftOffset
                Else
                    kk = 55
                End If
                ' Both layout-1 cases anchor the notes at PTop + 195; only the x base depends on
                ' SharedState.DanperUMUchk.
                p1 = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    kk = 22 - _leftOffset
                Else
                    kk = 17
                End If
                p1 = SharedState.PTop + 195
            End If
        Else
            ' Example: _leftOffset 8 is above 5, so kk = 300 and the notes start at x = 310.
            If _leftOffset <= 5 Then
                kk = 305 - _leftOffset
            Else
                kk = 300
            End If
            p1 = SharedState.PTop + 30
        End If

        '非木造建築物の表示は非木造選択の場合
        If (_sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True) Then
            '表示不要
        ElseIf (_sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True) Then
            '表示不要
        Else
            'on 2013.01.18

            _currentText = Messages.iyv()
            ' The height measured from this text is used to centre all three note lines, even
            ' though different texts are then drawn.
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            ' The first note is centred at p1 + 3.5, and each following note is 3.5 mm lower. With
            ' PTop + 195 the centres are PTop + 198.5, 202 and 205.5.
            _currentY = p1 + 3.5
            _currentText = Messages.jau()
            pp3 = kk + 10
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
            _currentY = _currentY + 3.5
            _currentText = Messages.jav()
            pp3 = kk + 10
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
            _currentY = _currentY + 3.5
            _currentText = Messages.jaw()
            pp3 = kk + 10
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
        End If
        ' _lastState is set to 2 whichever branches ran above.
        _lastState = 2
        ' Pen, brush, format and the last font are disposed here, so none of them may be used
        ' after this point.
        pen1.Dispose()
        sb.Dispose()
        sf.Dispose()
        ft.Dispose()
    End Sub

    ''' <summary>
    ''' Same band and right-aligned line as DrawRetrofitPlanHeading, but the notes ignore _layoutMode and
    ''' always take their x from 305 minus the clamped offset.
    ''' </summary>
    Private Sub DrawA3RetrofitPlanHeading(ByVal g As Graphics)
        Dim array(4) As Single
        Dim carray(1), carray2(1)

        'ペンを設定
        Dim pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        'フォントオブジェクトを設定
        Dim m As Single = 9
        Dim ft As New Font(SharedState.InsatuFont, m, FontStyle.Regular)

        '文字列を描画する位置を設定
        Dim pp3 As Single
        Dim pp1 As Single

        '文字列と配置情報を設定
        Dim sf As StringFormat = New StringFormat

        'フォントオブジェクトの文字列を取得する
        Dim sz As System.Drawing.SizeF

        '塗り潰したいポリゴンの各頂点座標
        Dim pts As Point() = New Point(2) {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}

        'グラフィックスオブジェクトの単位を設定
        g.PageUnit = GraphicsUnit.Millimeter

        ' Same style choice as in DrawRetrofitPlanHeading: 2 gives the plain ruled title, and any
        ' other value gives the grey boxed band.
        If SharedState.HokokusyoBango = 2 Then
            '塗果つぶしなし

            pen1.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            m = 12
            ft.Dispose()
            ft = New Font(SharedState.InsatuFont, m, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.jap()
            If _sectionIndex = 2 Then _currentText = Messages.jaq()
            If _sectionIndex = 3 Then _currentText = Messages.jar()
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            Dim pp4 As Single = SharedState.PLeft + 5
            Dim pp5 As Single = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp4, pp5)
            _currentY = _currentY + 10
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            '塗果つぶし
            pen1.Width = 0.3
            ' _startY keeps the band's top edge for the two vertical sides drawn after the lower
            ' rule.
            _currentY = SharedState.PTop
            _startY = _currentY
            sb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            array(1) = CSng(SharedState.PLeft)
            array(2) = _currentY
            array(3) = 180
            array(4) = 10
            g.FillRectangle(sb, array(1), array(2), array(3), array(4))
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            m = 16
            ft.Dispose()
            ft = New Font(SharedState.InsatuFont, m, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.jas()
            If _sectionIndex = 2 Then _currentText = Messages.qie()
            If _sectionIndex = 3 Then _currentText = Messages.jat()
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            ' Centres the 16 pt title horizontally within the 180 mm band and vertically within
            ' its 10 mm height.
            Dim pp4 As Single = SharedState.PLeft + (180 - sz.Width) / 2
            Dim pp5 As Single = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp4, pp5)
            _currentY = _currentY + 10
            '横線
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            '縦線
            g.DrawLine(pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            '縦線
            g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If



        'フォント設定
        ft.Dispose()
        ft = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)

        ' The right-aligned line is centred 3 mm below the band, as in the other heading routine.
        _currentY = _currentY + 3
        _currentText = Messages.iry()
        sz = g.MeasureString(_currentText, ft, 5000, sf)
        ' The text ends at PLeft + 165, whatever its width.
        pp3 = SharedState.PLeft + 165 - sz.Width
        pp1 = _currentY - sz.Height / 2
        g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)


        'フォント設定
        ft.Dispose()
        ft = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)

        pen1.Width = 0.2
        Dim kk


        ' Example: _leftOffset 2 gives kk = 303, so the notes start at x = 313; any offset above 5
        ' gives x = 310.
        If _leftOffset <= 5 Then
            kk = 305 - _leftOffset

        Else
            kk = 300
        End If
        '非木造建築物の表示は非木造選択の場合
        If (_sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True) Then
            '表示不要
        ElseIf (_sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True) Then
            '表示不要
        Else
            'on 2013.01.18

            _currentText = Messages.iyv()
            ' The height of this text sets the vertical centring of all three note lines below it.
            sz = g.MeasureString(_currentText, ft, 5000, sf)
            _currentText = Messages.jau()
            pp3 = kk + 10
            ' No p1 anchor is used here, so the first note is centred on the same _currentY as the
            ' right-aligned line above it. The other two notes follow 3.5 mm apart.
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
            _currentY = _currentY + 3.5
            _currentText = Messages.jav()
            pp3 = kk + 10
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
            _currentY = _currentY + 3.5
            _currentText = Messages.jaw()
            pp3 = kk + 10
            pp1 = _currentY - sz.Height / 2
            g.DrawString(_currentText, ft, Brushes.Black, pp3, pp1)
        End If
        ' Leaves _lastState at 2, the same value DrawRetrofitPlanHeading sets, before releasing
        ' the GDI objects.
        _lastState = 2
        pen1.Dispose()
        sb.Dispose()
        sf.Dispose()
        ft.Dispose()
    End Sub
End Class
End Namespace
