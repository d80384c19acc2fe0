' Draws fixed parts of a printed page onto a Graphics in millimetre units. The first routine draws
' the header: a version line, a diagnosis-type line, five large silver watermark copies and an
' optional page number. The two box routines draw a 180 mm wide, 10 mm high title bar at the top
' of the body. All three set page units to millimetres, and the box routines place everything from
' PLeft and PTop, which the header routine derives from the printer offsets. Each box routine
' resets _currentY and _startY to PTop and leaves _currentY 10 mm lower, under the bar, while the
' header routine advances the shared _pageNumber once per call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
#Region "メンバ変数"
#End Region

#Region "Printページ前部分"
    ''' <summary>
    ''' Sets the page margins, draws the two header text lines and the watermark, then composes and
    ''' places the page number, incrementing _pageNumber.
    ''' </summary>
    Private Sub DrawRetrofitOrA3BasePlanPage(ByVal g As Graphics)
        Dim mojiPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mojiBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim familyName As String = SharedState.InsatuFont
        Dim fontSize As Single = 9
        Dim mojiFont As New Font(familyName, fontSize, FontStyle.Regular)

        Dim px As Single
        Dim py As Single

        Dim fmt As New StringFormat()
    
        g.PageUnit = GraphicsUnit.Millimeter
        ' An offset of 5 or less is subtracted from a 20 mm base, so offset 3 gives PLeft 17;
        ' above 5 a fixed 15 is used, which matches 20 - 5, so PLeft never jumps at the boundary.
        If _leftOffset <= 5 Then
            PLeft = 20 - _leftOffset     'pagecheck
        Else
            PLeft = 15
        End If

        ' Same scheme for the top with a 15 mm base: offset 2 gives PTop 13, and anything above 5
        ' gives 10, equal to 15 - 5.
        If _topOffset <= 5 Then
            PTop = 15 - _topOffset      'pagecheck
        Else
            PTop = 10
        End If
        ' A page number centred at the bottom in layout mode 1 shifts the whole page 4 mm left.
        If Check頁印刷中央下.Checked And _layoutMode = 1 Then PLeft = PLeft - 4
        Dim txt As String = ""
        ' Mid(VERSION, 5) keeps VERSION from its fifth character onward.
        txt = "第四面非破壊検査結果 " & Mid(VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so the line then starts with a line
        ' break instead of the prefix text.
        If Val(_versionPrefix) = 0 Then
            _currentText = vbCrLf & txt & VERSIONSUB & vbCrLf
        Else
            _currentText = _versionPrefix & "　" & txt & VERSIONSUB & vbCrLf
        End If
        fontSize = 8
        If SharedState.InsatuFont = cAP.FontNameP Then
            mojiFont = New Font(cAP.fMSM, fontSize, FontStyle.Regular)
        Else
            mojiFont = New Font(cAP.FontNameP2, fontSize, FontStyle.Regular)
        End If

        px = CSng(PLeft)
        py = CSng(PTop - 10)

        g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)
        mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' SindanNaiyoChk values 0 to 5 pick ss(40) to ss(45) as the suffix; any other value leaves
        ' _currentText unchanged from the version line above.
        If SindanNaiyoChk = 0 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(40)
        ElseIf SindanNaiyoChk = 1 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(41)
        ElseIf SindanNaiyoChk = 2 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(42)
        ElseIf SindanNaiyoChk = 3 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(43)
        ElseIf SindanNaiyoChk = 4 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(44)
        ElseIf SindanNaiyoChk = 5 Then
            _currentText = ss(39) & EhimeSyosiki(3) & ss(45)
        End If
        px = CSng(PLeft)
        py = CSng(PTop - 7)
        g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)

        ' The watermark ss(46) is centred on x = 205 mm in this layout, and ss(47) on x = 105 mm
        ' otherwise. A text 60 mm wide therefore starts at 175 or 75. Five copies sit 50 mm apart,
        ' centred vertically on PTop + 40 through PTop + 240.
        If _layoutMode = 1.4 Then
            fontSize = 72
            mojiFont = New Font(cAP.FontNameP, fontSize, FontStyle.Bold)

            _currentText = ss(46)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)
            px = 205 - size.Width / 2
            py = PTop + 40 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 205 - size.Width / 2
            py = PTop + 90 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 205 - size.Width / 2
            py = PTop + 140 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 205 - size.Width / 2
            py = PTop + 190 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 205 - size.Width / 2
            py = PTop + 240 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)
        Else
            fontSize = 72
            mojiFont = New Font(cAP.FontNameP, fontSize, FontStyle.Bold)

            _currentText = ss(47)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)

            px = 105 - size.Width / 2
            py = PTop + 40 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 105 - size.Width / 2
            py = PTop + 90 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 105 - size.Width / 2
            py = PTop + 140 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 105 - size.Width / 2
            py = PTop + 190 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)

            px = 105 - size.Width / 2
            py = PTop + 240 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Silver, px, py)
        End If


        fontSize = 10.5
        mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Special sheets jump the counter forward only when the target exceeds the current
        ' _pageNumber. For example, kind 31 with _sheetCounts(5) = 4 and _pageNumber = 3 prints 5,
        ' then the increment below leaves 6.
        If Checkページ印刷.Checked = True Then
            If _sheetKind = 31 And Check平面図.Checked = True And (_sheetCounts(5) + 1) > 0 And (_sheetCounts(5) + 1) > _pageNumber Then
                _currentText = ss(48) & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + Kaidate + 1) > 0 And (_sheetCounts(17) + Kaidate + 1) > _pageNumber Then
                _currentText = ss(48) & _sheetCounts(17) + Kaidate + 1
                _pageNumber = _sheetCounts(17) + Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17) + 1) > 0 And (_sheetCounts(17) + 1) > _pageNumber Then
                _currentText = ss(48) & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = ss(48) & _pageNumber
            Else
                ' Fix(Val(...)) turns a blank or non-numeric start into 0, which is ignored. Start
                ' 10 with _pageNumber 1 prints 10, but only the printed text is offset, not the
                ' counter.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = ss(48) & _pageNumber
                Else
                    _currentText = ss(48) & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If
            ' The increment comes after the text is built, so _pageNumber always holds the number
            ' of the next page.
            _pageNumber = _pageNumber + 1
            ' Centred numbers get the ss(49) suffix and are centred on PLeft + 90 in layout mode
            ' 1, or PLeft + 180 otherwise, with their bottom edge at PTop + 275.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & ss(49)
                Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 1000, fmt)
                If _layoutMode = 1 Then
                    px = PLeft + 90 - size.Width / 2
                Else
                    px = PLeft + 180 - size.Width / 2
                End If
                py = PTop + 275 - size.Height
                g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)
            Else
                ' Otherwise the number is right-aligned to PLeft + 175 or PLeft + 385 on the
                ' header row at PTop - 10.
                Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 1000, fmt)
                If _layoutMode = 1 Then
                    px = PLeft + 175 - size.Width
                Else
                    px = PLeft + 385 - size.Width
                End If
                py = PTop - 10
                g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)

            End If
        End If
    End Sub
#End Region

#Region "Printページ中部分"
    ''' <summary>
    ''' Draws the title bar and, under it, two 8 pt note lines, starting from PTop and moving
    ''' _currentY down by the bar height.
    ''' </summary>
    Private Sub DrawReportBox(ByVal g As Graphics)
        Dim mojipen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mojiBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim familyName As String = SharedState.InsatuFont
        Dim fontSize As Single = 9
        Dim mojiFont As New Font(familyName, fontSize, FontStyle.Regular)
        Dim pts As Point() = {New Point(-3000, -3000), _
                                    New Point(-1000, -3000), _
                                    New Point(-2500, -500)}
        Dim px As Single
        Dim py As Single
        Dim fmt As New StringFormat()
        Dim SingleArray(4) As Single
        g.PageUnit = GraphicsUnit.Millimeter

        ' Report style 2 draws only top and bottom rules with a 12 pt title ss(50), left-aligned 5
        ' mm in; other styles draw a grey-filled boxed bar with a centred 16 pt title ss(51).
        If HokokusyoBango = 2 Then
            mojipen.Width = 0.3
            _currentY = PTop
            _startY = _currentY

            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            fontSize = 12
            mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = ss(50)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)
            px = PLeft + 5
            ' Subtracting half the measured height from the bar's midline, _currentY + 5, centres
            ' the text vertically in the 10 mm bar.
            py = _currentY + 5 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)

            _currentY = _currentY + 10
            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
        Else
            mojipen.Width = 0.3
            _currentY = PTop
            _startY = _currentY


            mojiBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            SingleArray(1) = CSng(PLeft)
            SingleArray(2) = _currentY
            SingleArray(3) = 180
            SingleArray(4) = 10
            ' SingleArray(1) to (4) hold x, y, width and height of the grey fill, drawn before the
            ' rules so the lines stay on top.
            g.FillRectangle(mojiBrush, SingleArray(1), SingleArray(2), SingleArray(3), SingleArray(4))
            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            fontSize = 16
            mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = ss(51)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)
            ' Centring inside the 180 mm bar: a 60 mm title starts at PLeft + 60.
            px = PLeft + ((180 - size.Width) / 2)
            py = _currentY + 5 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)
            _currentY = _currentY + 10

            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            ' The side rules run from _startY to _currentY, so they span exactly the bar that was
            ' just drawn.
            g.DrawLine(mojipen, CSng(PLeft), _startY, CSng(PLeft), _currentY)
            g.DrawLine(mojipen, CSng(PLeft + 180), _startY, CSng(PLeft + 180), _currentY)

        End If

    

        fontSize = 8
        mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' TaiShindan 1 selects ss(199) and 2 selects ss(198); any other value leaves the title
        ' text in _currentText, and that text is then printed as the note.
        If TaiShindan = 1 Then
            _currentText = ss(199)
        End If
        If TaiShindan = 2 Then
            _currentText = ss(198)
        End If
        Dim SIZES As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)

        ' The first note is right-aligned 2 mm inside the bar's right edge and centred 5 mm below
        ' the bar.
        px = PLeft + 178 - SIZES.Width
        py = _currentY + 5 - SIZES.Height / 2
        g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)

        ' The second note, ss(200), reuses px computed from the first note's width, so both lines
        ' share a left edge 3 mm apart rather than a right edge.
        py = _currentY + 8 - SIZES.Height / 2
        _currentText = ss(200)
        g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)

    End Sub
#End Region

#Region "Printページ後部分"
    ''' <summary>
    ''' Draws the same title bar as DrawReportBox, with titles ss(52) and ss(53) and no note lines,
    ''' leaving _currentY at PTop + 10.
    ''' </summary>
    Private Sub DrawReportBoxPlain(ByVal g As Graphics)
        Dim mojipen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mojiBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim familyName As String = SharedState.InsatuFont
        Dim fontSize As Single = 9
        Dim mojiFont As New Font(familyName, fontSize, FontStyle.Regular)
        Dim pts As Point() = {New Point(-3000, -3000), _
                              New Point(-1000, -3000), _
                              New Point(-2500, -500)}
        Dim px As Single
        Dim py As Single
        Dim fmt As New StringFormat()
        Dim SingleArray(4) As Single
        g.PageUnit = GraphicsUnit.Millimeter
        ' Report style 2 again gives the rules-only bar with a left-aligned 12 pt title; other
        ' styles give the grey, fully boxed bar with a centred 16 pt title.
        If HokokusyoBango = 2 Then
            mojipen.Width = 0.3
            _currentY = PTop
            _startY = _currentY
            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            fontSize = 12
            mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = ss(52)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)
            px = PLeft + 5
            py = _currentY + 5 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)
  
            _currentY = _currentY + 10
            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
        Else
            mojipen.Width = 0.3
            _currentY = PTop
            _startY = _currentY
            mojiBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            SingleArray(1) = CSng(PLeft)
            SingleArray(2) = _currentY
            SingleArray(3) = 180
            SingleArray(4) = 10
            ' The grey fill comes first so the black top, bottom and side rules drawn after it are
            ' not covered.
            g.FillRectangle(mojiBrush, SingleArray(1), SingleArray(2), SingleArray(3), SingleArray(4))
            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            fontSize = 16
            mojiFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = ss(53)
            Dim size As SizeF = g.MeasureString(_currentText, mojiFont, 5000, fmt)
            px = PLeft + ((180 - size.Width) / 2)
            py = _currentY + 5 - size.Height / 2
            g.DrawString(_currentText, mojiFont, Brushes.Black, px, py)
            _currentY = _currentY + 10

            g.DrawLine(mojipen, CSng(PLeft), _currentY, CSng(PLeft + 180), _currentY)
            g.DrawLine(mojipen, CSng(PLeft), _startY, CSng(PLeft), _currentY)
            g.DrawLine(mojipen, CSng(PLeft + 180), _startY, CSng(PLeft + 180), _currentY)

        End If

      

    End Sub
#End Region

End Class
End Namespace
