' Draws the fixed furniture of one printed page onto a Graphics surface measured in millimetres:
' margins, two small header lines, a large silver text repeated down the page, and an optional
' page number. The left and top margins are written into SharedState.PLeft and PTop, and every
' later position on the page is measured from them. _pageNumber is read and advanced here, so
' calls must come once per page, in print order, for numbering to run on. _layoutMode selects the
' horizontal centre of the repeated text and the page-number anchor.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form


    Private Sub DrawBuildingSurveyAPage(ByVal aa As System.Drawing.Graphics)
        Dim ab As Font
        Dim ac As Single
        Dim ad As SolidBrush
        Dim ae As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ad = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ac = 9
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)
        Dim af, ag As Single
        Dim ah As New StringFormat
        Dim ai As SizeF

        ' All coordinates below, including the font sizes fed to MeasureString results, are taken
        ' as millimetres from here on.
        aa.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets are subtracted from a 20 mm margin, so an offset of 3 gives PLeft = 17.
        ' Larger offsets use a flat 15, which equals 20 - 5, so the value has no jump at the
        ' boundary.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' Same rule as the left margin with a 15 mm base: an offset of 2 gives PTop = 13, and
        ' anything over 5 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Centre-bottom page numbering pulls the whole page 4 mm further left, because PLeft feeds
        ' every later x position.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft -= 4
        End If

        Dim aj As String = ""
        ' Mid$ from position 5 keeps the version text from its fifth character onward.
        aj = Messages.ikw & Mid$(SharedState.VERSION, 5)

        ' Val returns 0 for an empty or non-numeric prefix, so such a prefix falls to the form
        ' without it.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx & aj & SharedState.VERSIONSUB & Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & aj & SharedState.VERSIONSUB & Messages.iky
        End If
        ac = 8
        ab.Dispose()
        ' The 8 pt header font depends on whether the chosen print font equals Messages.ә.
        If SharedState.InsatuFont = Messages.ә Then
            ab = New Font(Messages.hqg, ac, FontStyle.Regular)
        Else
            ab = New Font(Messages.idx, ac, FontStyle.Regular)
        End If
        af = CSng(SharedState.PLeft)
        ' The header is drawn 10 mm above the top margin. The next line goes 3 mm lower, at PTop -
        ' 7.
        ag = CSng(SharedState.PTop - 10)


        aa.DrawString(_currentText, ab, Brushes.Black, af, ag)

        ab.Dispose()
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)

        ' Values 0 to 5 each pick one suffix. Any other value leaves _currentText holding the
        ' header text, which is then drawn again at PTop - 7.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilb
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilc
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ild
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ile
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilf
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilg
        End If

        af = CSng(SharedState.PLeft)
        ag = CSng(SharedState.PTop - 7)

        aa.DrawString(_currentText, ab, Brushes.Black, af, ag)


        ab.Dispose()
        ' _layoutMode is compared with 1.4 exactly. Only that value centres the repeated text at x
        ' = 205 mm; every other value uses 105 mm.
        If _layoutMode = 1.4 Then

            ac = 72
            ab = New Font(Messages.ә, ac, FontStyle.Bold)
            _currentText = Messages.ilh
            ' The measured size centres each copy on its point. Each copy is half its width left
            ' of the centre line and half its height above PTop + 40, 90, 140, 190 and 240.
            ai = aa.MeasureString(_currentText, ab, 5000, ah)
            af = 205.0! - ai.Width / 2
            ag = SharedState.PTop + 40.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)


            af = 205.0! - ai.Width / 2
            ag = SharedState.PTop + 90.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)


            af = 205.0! - ai.Width / 2
            ag = SharedState.PTop + 140.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 205.0! - ai.Width / 2
            ag = SharedState.PTop + 190.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 205.0! - ai.Width / 2
            ag = SharedState.PTop + 240.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

        Else
            ac = 72
            ab = New Font(Messages.ә, ac, FontStyle.Bold)
            _currentText = Messages.ili
            ai = aa.MeasureString(_currentText, ab, 5000, ah)
            af = 105.0! - ai.Width / 2
            ag = SharedState.PTop + 40.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 105.0! - ai.Width / 2
            ag = SharedState.PTop + 90.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 105.0! - ai.Width / 2
            ag = SharedState.PTop + 140.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 105.0! - ai.Width / 2
            ag = SharedState.PTop + 190.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

            af = 105.0! - ai.Width / 2
            ag = SharedState.PTop + 240.0! - ai.Height / 2
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

        End If

        ac = 10.5
        ab.Dispose()
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)


        ' When the flag is off, no number is drawn and _pageNumber does not advance.
        If Checkページ印刷.Checked = True Then
            ' In the three sheet-kind cases, the number jumps forward to the sheet count plus one,
            ' but only when that is larger than the current page. For example, _sheetCounts(5) = 3
            ' and _pageNumber = 2 print 4. Because + binds tighter than &, the sum is formed
            ' before being joined to the text.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            Else
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp & _pageNumber
                Else
                    ' A start number of 10 with _pageNumber = 1 prints 10. An empty, zero or
                    ' negative entry prints the raw count.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp & _pageNumber
                    Else
                        _currentText = Messages.inp & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If
            End If
            _pageNumber += 1
            ' Centre-bottom numbers are centred at PLeft + 90 (mode 1) or PLeft + 180 and sit with
            ' their bottom edge at PTop + 275. Otherwise they are right-aligned to PLeft + 175 or
            ' PLeft + 385 on the header line.
            If Check頁印刷中央下.Checked = True Then
                _currentText += Messages.inq
                ai = aa.MeasureString(_currentText, ab, 1000, ah)
                If _layoutMode = 1 Then
                    af = CSng(SharedState.PLeft + 90) - ai.Width / 2
                Else
                    af = CSng(SharedState.PLeft + 180) - ai.Width / 2
                End If
                ag = CSng(SharedState.PTop + 275) - ai.Height
                aa.DrawString(_currentText, ab, Brushes.Black, af, ag)
            Else
                ai = aa.MeasureString(_currentText, ab, 1000, ah)
                If _layoutMode = 1 Then
                    af = CSng(SharedState.PLeft + 175) - ai.Width
                Else
                    af = CSng(SharedState.PLeft + 385) - ai.Width
                End If
                ag = CSng(SharedState.PTop - 10)
                aa.DrawString(_currentText, ab, Brushes.Black, af, ag)
            End If

        End If





        ' Every font created above was disposed before being replaced, so only the last one is
        ' released here, along with the other GDI objects.
        ab.Dispose()
        ad.Dispose()
        ae.Dispose()
        ah.Dispose()
    End Sub

    ''' <summary>
    ''' Leaves the page blank, because its body makes no drawing call on the Graphics.
    ''' </summary>
    Private Sub DrawEmptyPage(ByVal aa As System.Drawing.Graphics)


    End Sub


End Class
End Namespace
