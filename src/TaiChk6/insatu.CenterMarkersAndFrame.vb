' Two drawing routines of the print form paint onto a Graphics passed in by the caller. The first
' switches to millimetre units and works out the page margins in SharedState.PLeft and
' SharedState.PTop from the offset fields. It then draws a version header, a line chosen by the
' diagnosis type, five large silver text stamps and an optional page number, which also advances
' _pageNumber. The second draws two circle-and-cross markers with side labels at coordinates read
' from SharedState arrays indexed by _sectionIndex, in whatever units and transform the caller
' left on gr. Both routines leave the last string they drew in the shared _currentText field.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
#Region "フィールド"
#End Region
    ''' <summary>
    ''' Draws the page furniture: the header lines, the repeated silver stamp text and the page
    ''' number. SharedState.PLeft and SharedState.PTop are overwritten here, so any later drawing
    ''' that reads them gets these margins.
    ''' </summary>
    Private Sub DrawDiagonalAxisPlanPage(ByVal gr As Graphics)
        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        '倍率設定
        Dim DC As Single
        Dim fn As System.Drawing.Font = Nothing

        'フォント
        DC = 9
        fn = New Font(SharedState.InsatuFont, DC, FontStyle.Regular)

        Dim X, Y As Single
        Dim stf As New StringFormat()
        Dim sz As SizeF
        ' Every coordinate below is in millimetres from here on.
        gr.PageUnit = System.Drawing.GraphicsUnit.Millimeter

        ' A small offset pulls the margin in by the offset amount, e.g. _leftOffset 3 gives PLeft
        ' 17. Any offset above 5 gives the fixed 15 mm, and the top margin follows the same
        ' pattern.
        If _leftOffset <= 5 Then '２枚目の場合

            SharedState.PLeft = (20 - _leftOffset)

        Else '通常
            SharedState.PLeft = 15
        End If

        If _topOffset <= 5 Then '２枚目の場合

            SharedState.PTop = (15 - _topOffset)

        Else '通常
            SharedState.PTop = 10
        End If

        ' The 4 mm shift applies to everything drawn after it, the header lines included, not just
        ' the page number.
        If Check頁印刷中央下.Checked = True Then
            '中央下
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        '2018/02/13
        Dim VERSION As String = ""
        ' Mid from position 5 drops the first four characters of the stored version string.
        VERSION = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for empty or non-numeric text, so those prefixes take the first form with
        ' no prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & VERSION & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & VERSION & SharedState.VERSIONSUB & Messages.iky() '2015/07/30
        End If

        DC = 8
        ' Each time fn is replaced, the old font is disposed first, so only one font object is
        ' held at a time.
        fn.Dispose()
        ' The header font is picked by comparing the configured print font with Messages.ә().
        If SharedState.InsatuFont = Messages.ә() Then
            fn = New Font(Messages.hqg, DC, FontStyle.Regular)
        Else
            fn = New Font(Messages.idx, DC, FontStyle.Regular)
        End If
        ' The version header sits 10 mm above PTop, and the diagnosis line below it sits 7 mm
        ' above.
        X = SharedState.PLeft : Y = SharedState.PTop - 10

        gr.DrawString(_currentText, fn, Brushes.Black, X, Y)

        fn.Dispose()
        fn = New Font(SharedState.InsatuFont, DC, FontStyle.Regular)
        ' Only values 0 to 5 set new text. Any other value leaves the version header in
        ' _currentText, and that header is then drawn a second time at PTop minus 7.
        If SharedState.SindanNaiyoChk = 0 Then '2012/01/27 1.3診断の場合
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilb()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilc()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ild()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ile()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilf()
        ElseIf SharedState.SindanNaiyoChk = 5 Then  '1.5診断の場合 2021/07/26
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilg()
        End If
        X = SharedState.PLeft : Y = SharedState.PTop - 7
        gr.DrawString(_currentText, fn, Brushes.Black, X, Y)

        ' Layout 1.4 centres the stamps on X = 205 mm and every other layout centres them on 105
        ' mm. Each stamp is centred on its point by subtracting half the measured size, e.g. a 60
        ' mm wide text gives X = 175. The five copies sit 50 mm apart, from PTop + 40 down to PTop
        ' + 240.
        If _layoutMode = 1.4 Then
            DC = 72
            fn.Dispose()
            fn = New Font(Messages.ә(), DC, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The 5000 width limit keeps the 72 pt text on one line when it is measured.
            sz = gr.MeasureString(_currentText, fn, 5000, stf)
            X = 205 - sz.Width / 2
            Y = SharedState.PTop + 40 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 205 - sz.Width / 2
            Y = SharedState.PTop + 90 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 205 - sz.Width / 2
            Y = SharedState.PTop + 140 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 205 - sz.Width / 2
            Y = SharedState.PTop + 190 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 205 - sz.Width / 2
            Y = SharedState.PTop + 240 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
        Else
            DC = 72
            fn.Dispose()
            fn = New Font(Messages.ә(), DC, FontStyle.Bold)
            _currentText = Messages.ili()
            sz = gr.MeasureString(_currentText, fn, 5000, stf)
            X = 105 - sz.Width / 2
            Y = SharedState.PTop + 40 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 105 - sz.Width / 2
            Y = SharedState.PTop + 90 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 105 - sz.Width / 2
            Y = SharedState.PTop + 140 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 105 - sz.Width / 2
            Y = SharedState.PTop + 190 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
            X = 105 - sz.Width / 2
            Y = SharedState.PTop + 240 - sz.Height / 2
            gr.DrawString(_currentText, fn, Brushes.Silver, X, Y)
        End If


        DC = 10.5
        fn.Dispose()
        fn = New Font(SharedState.InsatuFont, DC, FontStyle.Regular)

        'ページ印刷
        If Checkページ印刷.Checked = True Then
            ' For sheet kind 31 or 32 with the matching checkboxes, the number jumps forward to
            ' the sheet count plus one, but only when that exceeds the current _pageNumber. For
            ' example, _sheetCounts(5) = 4 and _pageNumber = 3 prints 5, and _pageNumber ends at
            ' 6.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1

            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1

            ElseIf Check表紙.Checked = True Then
                ' With the cover option on, the start number box is ignored.
                _currentText = Messages.inp() & _pageNumber
            Else
                ' A blank, zero or negative start number prints _pageNumber as is. Start 10 with
                ' _pageNumber 2 prints 11, while _pageNumber itself stays unshifted.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If
            ' The counter advances after every numbered page, whichever branch produced the text.
            _pageNumber = _pageNumber + 1

            ' Centred mode appends a suffix and centres the text at PLeft + 90 (layout 1) or PLeft
            ' + 180, with its bottom edge at PTop + 275. Otherwise the text is right-aligned to
            ' PLeft + 175 or PLeft + 385 on the header row.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                sz = gr.MeasureString(_currentText, fn, 1000, stf)
                If _layoutMode = 1 Then
                    X = SharedState.PLeft + 90 - sz.Width / 2 : Y = SharedState.PTop + 275 - sz.Height
                Else
                    X = SharedState.PLeft + 180 - sz.Width / 2 : Y = SharedState.PTop + 275 - sz.Height
                End If
                gr.DrawString(_currentText, fn, Brushes.Black, X, Y)
            Else
                sz = gr.MeasureString(_currentText, fn, 1000, stf)
                If _layoutMode = 1 Then
                    X = SharedState.PLeft + 175 - sz.Width : Y = SharedState.PTop - 10
                Else
                    X = SharedState.PLeft + 385 - sz.Width : Y = SharedState.PTop - 10
                End If
                gr.DrawString(_currentText, fn, Brushes.Black, X, Y)
            End If
        End If

        ' Every drawing object created in this routine is released before it returns.
        p.Dispose() : sb.Dispose() : fn.Dispose() : stf.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the first marker and its label at the JusinX/JusinY position, then the second marker
    ''' at GosinX/GosinY or GosinXK/GosinYK depending on the diagnosis settings. Sizes are raw
    ''' numbers in the caller's units.
    ''' </summary>
    Private Sub DrawCenterMarkers(ByVal gr As Graphics)
        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' Only kai(1) and kai(2) are used; they hold the marker centre truncated by Int.
        Dim kai(4) As Single
        '倍率設定
        Dim DC As Single
        Dim fn As System.Drawing.Font = Nothing

        'フォント
        DC = 9
        fn = New Font(SharedState.InsatuFont, DC, FontStyle.Regular)

        Dim X, Y As Single
        Dim stf As New StringFormat()
        Dim sz As SizeF

        ' Sections 1 and 2 draw nothing when their maincad checkbox is ticked. The objects created
        ' above are disposed before the early exit; other section indexes always continue.
        If _sectionIndex = 1 And maincad.Check非木造割増1.Checked = True Then
            p.Dispose() : sb.Dispose() : fn.Dispose() : stf.Dispose()
            Exit Sub
        ElseIf _sectionIndex = 2 And maincad.Check非木造割増2.Checked = True Then
            p.Dispose() : sb.Dispose() : fn.Dispose() : stf.Dispose()
            Exit Sub
        End If

        '文字高さの変更

        DC = 800
        ' Layout 1.4 shrinks the label size by 1.4, so 800 becomes Fix(571.43) = 571.
        If _layoutMode = 1.4 Then
            DC = Fix(DC / 1.4)
        End If
        fn.Dispose()

        If SharedState.InsatuFont = Messages.ә() Then
            fn = New Font(Messages.hqg, DC, FontStyle.Regular)
        Else
            fn = New Font(Messages.idx, DC, FontStyle.Regular)
        End If
        p.Dispose() : sb.Dispose()
        ' Colour printing draws the first marker in red; otherwise both markers are black.
        If Checkカラー印刷.Checked = True Then
            p = New Pen(Brushes.Red)
            sb = New SolidBrush(Color.Red)
        Else
            p = New Pen(Brushes.Black)
            sb = New SolidBrush(Color.Black)
        End If

        ' The 1.4 layout uses pen width 20, circle radius 70 and cross arms of 140, against 30,
        ' 100 and 200 otherwise, roughly the same 1/1.4 scale as the font.
        If _layoutMode = 1.4 Then
            p.Width = 20
            kai(1) = Int(SharedState.JusinX(_sectionIndex))
            kai(2) = Int(SharedState.JusinY(_sectionIndex))
            gr.DrawEllipse(p, kai(1) - 70, kai(2) - 70, 140, 140)
            gr.DrawLine(p, kai(1), kai(2) - 140, kai(1), kai(2) + 140)
            gr.DrawLine(p, kai(1) - 140, kai(2), kai(1) + 140, kai(2))
        Else
            p.Width = 30
            kai(1) = Int(SharedState.JusinX(_sectionIndex))
            kai(2) = Int(SharedState.JusinY(_sectionIndex))
            gr.DrawEllipse(p, kai(1) - 100, kai(2) - 100, 200, 200)
            gr.DrawLine(p, kai(1), kai(2) - 200, kai(1), kai(2) + 200)
            gr.DrawLine(p, kai(1) - 200, kai(2), kai(1) + 200, kai(2))
        End If
        ' The Y axis is flipped so the text draws upright, and the label's Y is negated to land in
        ' the flipped space. The matching call after DrawString restores the transform, so the two
        ' calls must stay paired.
        gr.ScaleTransform(1, -1)
        _currentText = Messages.jca()

        sz = gr.MeasureString(_currentText, fn, 1000, stf)
        ' The label's right edge sits 200 units left of the marker centre, centred vertically on
        ' it. For example, JusinX 5000 and a text width of 600 give X = 4200.
        X = Int(SharedState.JusinX(_sectionIndex)) - sz.Width - 200 : Y = -Int(SharedState.JusinY(_sectionIndex)) - sz.Height / 2
        gr.DrawString(_currentText, fn, sb, X, Y)

        gr.ScaleTransform(1, -1)

        ' With colour printing on, the second marker and its label switch to blue.
        p.Dispose() : sb.Dispose()
        If Checkカラー印刷.Checked = True Then
            p = New Pen(Brushes.Blue)
            sb = New SolidBrush(Color.Blue)
        Else
            p = New Pen(Brushes.Black)
            sb = New SolidBrush(Color.Black)
        End If

        If _layoutMode = 1.4 Then
            ' TaiShindan 2 takes the GosinX/GosinY position. Otherwise the marker is drawn at
            ' GosinXK/GosinYK only when TairyokuKeisan is below 3; in every other case no second
            ' marker appears.
            If SharedState.TaiShindan = 2 Then
                p.Width = 20
                kai(1) = Int(SharedState.GosinX(_sectionIndex)) : kai(2) = Int(SharedState.GosinY(_sectionIndex))
                gr.DrawEllipse(p, kai(1) - 70, kai(2) - 70, 140, 140)
                gr.DrawLine(p, kai(1), kai(2) - 140, kai(1), kai(2) + 140)
                gr.DrawLine(p, kai(1) - 140, kai(2), kai(1) + 140, kai(2))
            ElseIf SharedState.TairyokuKeisan < 3 Then
                p.Width = 20
                kai(1) = Int(SharedState.GosinXK(_sectionIndex)) : kai(2) = Int(SharedState.GosinYK(_sectionIndex))
                gr.DrawEllipse(p, kai(1) - 70, kai(2) - 70, 140, 140)
                gr.DrawLine(p, kai(1), kai(2) - 140, kai(1), kai(2) + 140)
                gr.DrawLine(p, kai(1) - 140, kai(2), kai(1) + 140, kai(2))
            End If
        Else
            If SharedState.TaiShindan = 2 Then
                p.Width = 30
                kai(1) = Int(SharedState.GosinX(_sectionIndex)) : kai(2) = Int(SharedState.GosinY(_sectionIndex))
                gr.DrawEllipse(p, kai(1) - 100, kai(2) - 100, 200, 200)
                gr.DrawLine(p, kai(1), kai(2) - 200, kai(1), kai(2) + 200)
                gr.DrawLine(p, kai(1) - 200, kai(2), kai(1) + 200, kai(2))
            ElseIf SharedState.TairyokuKeisan < 3 Then
                p.Width = 30
                kai(1) = Int(SharedState.GosinXK(_sectionIndex)) : kai(2) = Int(SharedState.GosinYK(_sectionIndex))
                gr.DrawEllipse(p, kai(1) - 100, kai(2) - 100, 200, 200)
                gr.DrawLine(p, kai(1), kai(2) - 200, kai(1), kai(2) + 200)
                gr.DrawLine(p, kai(1) - 200, kai(2), kai(1) + 200, kai(2))
            End If
        End If

        ' The second label needs TairyokuKeisan below 3 even when TaiShindan is 2. In that case
        ' the marker can be drawn without a label. The inner ElseIf repeats this outer test, so
        ' any TaiShindan other than 2 uses the GosinXK/GosinYK position.
        If SharedState.TairyokuKeisan < 3 Then
            gr.ScaleTransform(1, -1)
            _currentText = Messages.jcb()
            If SharedState.TaiShindan = 2 Then
                sz = gr.MeasureString(_currentText, fn, 1000, stf)
                X = Int(SharedState.GosinX(_sectionIndex)) - sz.Width - 200 : Y = -Int(SharedState.GosinY(_sectionIndex)) - sz.Height / 2
                gr.DrawString(_currentText, fn, sb, X, Y)
            ElseIf SharedState.TairyokuKeisan < 3 Then
                sz = gr.MeasureString(_currentText, fn, 1000, stf)
                X = Int(SharedState.GosinXK(_sectionIndex)) - sz.Width - 200 : Y = -Int(SharedState.GosinYK(_sectionIndex)) - sz.Height / 2
                gr.DrawString(_currentText, fn, sb, X, Y)
            End If
            gr.ScaleTransform(1, -1)
        End If

        ' All pens, brushes, fonts and the format object are released on the normal exit path too.
        p.Dispose() : sb.Dispose() : fn.Dispose() : stf.Dispose()
    End Sub

End Class
End Namespace
