' Draws the fixed page decorations and the grid axis labels for a printed sheet onto a GDI+
' Graphics. PrintPageHeader switches the page unit to millimetres and stores the left and top
' margins in SharedState.PLeft and PTop, then places every header item relative to them. It draws
' the version title, the diagnosis title, five silver watermark copies and an optional page
' number, and it advances _pageNumber each time it prints a number. DrawAxisLabels reads
' SharedState.SinData, _scale, _originX and _originY and writes an X or Y axis name beside each
' axis entry.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each header item is placed in millimetres from PLeft/PTop, so changing the margin rules here
    ''' moves everything drawn by this method at once.
    ''' </summary>
    Private Sub PrintPageHeader(ByVal Gr As System.Drawing.Graphics)
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brush1 As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontF As System.Drawing.Font
        Dim FontSize As Single
        FontSize = 9
        FontF = New System.Drawing.Font(SharedState.InsatuFont, FontSize, System.Drawing.FontStyle.Regular)
        Dim fx, fy As Single
        Dim Format1 As New System.Drawing.StringFormat()
        Gr.PageUnit = Drawing.GraphicsUnit.Millimeter
        ' Small printer offsets are absorbed into the margin, so an offset of 3 gives PLeft 17 mm;
        ' any offset above 5 falls back to a fixed 15 mm (top: offset 4 gives 11 mm, otherwise 10
        ' mm).
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' Bottom-centred page numbering moves the whole page 4 mm further left.
        If Me.Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim sizeF As System.Drawing.SizeF

        Dim S As String = ""
        ' Mid from position 5 keeps the version string from its fifth character on.
        S = Messages.VersionLabel & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so only a prefix starting with a
        ' non-zero number replaces the standard title head.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.TitleHead & S & SharedState.VERSIONSUB & Messages.TitleTail
        Else
            _currentText = _versionPrefix & Messages.TitleJoin & S & SharedState.VERSIONSUB & Messages.TitleTail
        End If
        FontSize = 8
        FontF.Dispose()
        ' The title uses a separate header font chosen by whether the print font is the default
        ' one; the body font is recreated afterwards for the next line.
        If SharedState.InsatuFont = Messages.DefaultFontName Then
            FontF = New System.Drawing.Font(Messages.HeaderFontName(), FontSize, System.Drawing.FontStyle.Regular)
        Else
            FontF = New System.Drawing.Font(Messages.HeaderAltFontName, FontSize, System.Drawing.FontStyle.Regular)
        End If
        fx = SharedState.PLeft
        fy = SharedState.PTop - 10
        Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Black, fx, fy)
        FontF.Dispose()
        FontF = New System.Drawing.Font(SharedState.InsatuFont, FontSize, System.Drawing.FontStyle.Regular)

        '愛媛書式に従う
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind0
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind1
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind2
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind3
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind4
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.DiagnosisTitleHead & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind5
        End If
        fx = SharedState.PLeft
        fy = SharedState.PTop - 7
        Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Black, fx, fy)

        FontF.Dispose()
        ' The wide layout (exactly 1.4) centres the watermark on x 205 mm and any other mode on
        ' 105 mm; for a 100 mm wide text the wide case gives fx = 205 - 50 = 155.
        If _layoutMode = 1.4 Then
            FontSize = 72
            FontF = New System.Drawing.Font(Messages.DefaultFontName, FontSize, System.Drawing.FontStyle.Bold)
            _currentText = Messages.WatermarkWide
            ' The measured size centres each copy both ways on its anchor, with anchors 50 mm
            ' apart from PTop+40 to PTop+240.
            sizeF = Gr.MeasureString(_currentText, FontF, 5000, Format1)
            fx = 205 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 40 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 205 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 90 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 205 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 140 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 205 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 190 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 205 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 240 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
        Else
            FontSize = 72
            FontF = New System.Drawing.Font(Messages.DefaultFontName, FontSize, System.Drawing.FontStyle.Bold)
            _currentText = Messages.WatermarkNarrow
            sizeF = Gr.MeasureString(_currentText, FontF, 5000, Format1)
            fx = 105 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 40 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 105 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 90 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 105 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 140 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 105 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 190 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
            fx = 105 - sizeF.Width * 1 / 2
            fy = SharedState.PTop + 240 - sizeF.Height / 2
            Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Silver, fx, fy)
        End If
        FontSize = 10.5
        FontF.Dispose()
        FontF = New System.Drawing.Font(SharedState.InsatuFont, FontSize, System.Drawing.FontStyle.Regular)
        ' A plan sheet (kind 31) or hardware sheet (kind 32) can jump the number forward to one
        ' past the relevant sheet count, but only when that is larger than the current number.
        ' With _sheetCounts(5) = 3 and _pageNumber = 2, kind 31 prints 4 and then continues from
        ' 5.
        If Me.Checkページ印刷.Checked = True Then
            If _sheetKind = 31 And Check平面図.Checked = True And (_sheetCounts(5) + 1) > 0 And (_sheetCounts(5) + 1) > _pageNumber Then
                _currentText = Messages.PageHead & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + SharedState.Kaidate + 1) > 0 And (_sheetCounts(17) + SharedState.Kaidate + 1) > _pageNumber Then
                _currentText = Messages.PageHead & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17) + 1) > 0 And (_sheetCounts(17) + 1) > _pageNumber Then
                _currentText = Messages.PageHead & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' Without a cover page, a positive start number offsets the printed value: start 5
                ' and _pageNumber 1 prints 5; zero, negative or non-numeric input prints the raw
                ' counter.
                If Check表紙.Checked = True Then
                    _currentText = Messages.PageHead & _pageNumber
                Else
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.PageHead & _pageNumber
                    Else
                        _currentText = Messages.PageHead & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If
            End If

            ' The counter advances after every printed number, including right after a jump, so
            ' the next sheet follows the jumped value.
            _pageNumber = _pageNumber + 1

            '愛媛書式に従う
            If Me.Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.PageTail
                sizeF = Gr.MeasureString(_currentText, FontF, 1000, Format1)
                If _layoutMode = 1 Then
                    fx = SharedState.PLeft + 90 - sizeF.Width / 2
                Else
                    fx = SharedState.PLeft + 180 - sizeF.Width / 2 '中央
                End If
                fy = SharedState.PTop + 275 - sizeF.Height
                Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Black, fx, fy)
            Else
                ' Top-right numbering right-aligns the label to PLeft+175 in mode 1 or PLeft+385
                ' in any other mode, on the title's line.
                sizeF = Gr.MeasureString(_currentText, FontF, 1000, Format1)
                If _layoutMode = 1 Then
                    fx = SharedState.PLeft + 175 - sizeF.Width
                Else
                    fx = SharedState.PLeft + 385 - sizeF.Width '右側
                End If
                fy = SharedState.PTop - 10
                Gr.DrawString(_currentText, FontF, System.Drawing.Brushes.Black, fx, fy)
            End If
        End If
        FontF.Dispose()
        Pen1.Dispose()
        Brush1.Dispose()
        Format1.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the axis names for a sheet. The font size shrinks as _scale grows, and each label is
    ''' placed from the axis coordinate held in SinData.
    ''' </summary>
    Private Sub DrawAxisLabels(ByVal Gr As System.Drawing.Graphics)
        Dim Brush1 As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontF As System.Drawing.Font
        Dim FontSize As Single
        Dim Ck As Integer
        FontSize = 9
        FontF = New System.Drawing.Font(SharedState.InsatuFont, FontSize, System.Drawing.FontStyle.Regular)
        Dim fx, fy As Single
        Dim Format1 As New System.Drawing.StringFormat()
        Dim sizeF As System.Drawing.SizeF
        ' With no axis entries there is nothing to label, so the objects created above are
        ' disposed before the early exit.
        If SharedState.SinCount = 0 Then
            FontF.Dispose()
            Brush1.Dispose()
            Format1.Dispose()
            Exit Sub
        End If

        ' The size is inversely tied to the scale: _scale 99 gives 900/100 = 9; the wide layout
        ' divides by 1.4 and truncates, so 9 becomes 6.
        FontSize = 900 / (1 + _scale)
        If _layoutMode = 1.4 Then
            FontSize = Fix(FontSize / 1.4)
        End If
        FontF.Dispose()
        If SharedState.InsatuFont = Messages.DefaultFontName Then
            FontF = New System.Drawing.Font(Messages.HeaderFontName(), FontSize, System.Drawing.FontStyle.Regular)
        Else
            FontF = New System.Drawing.Font(Messages.HeaderAltFontName, FontSize, System.Drawing.FontStyle.Regular)
        End If
        ' Column 0 decides the kind (1 = X axis, 2 = Y axis), and entries with any other value are
        ' skipped.
        For Ck = 1 To SharedState.SinCount
            If SharedState.SinData(Ck, 0) = 1 Then 'X軸
                ' The previous brush is disposed before it is replaced, so each entry gets a new
                ' brush. In colour printing, column 7 equal to 9 gives dark green and other values
                ' red; monochrome uses black.
                Brush1.Dispose()
                If Checkカラー印刷.Checked = True Then
                    If SharedState.SinData(Ck, 7) = 9 Then
                        Brush1 = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 125, 0)))
                    Else
                        Brush1 = New System.Drawing.SolidBrush(Drawing.Color.Red)
                    End If
                Else
                    Brush1 = New System.Drawing.SolidBrush(Drawing.Color.Black)
                End If
                ' The custom-name menu takes column 18, and the blank marker gives an empty label.
                ' The default menu prefixes column 9 with the X head. Otherwise XAxisLabel 0
                ' prefixes it, 3 uses it bare, and other values convert it through JikumeiHenko.
                If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                    If SharedState.SinData(Ck, 18) = Messages.BlankAxisName Then
                        _currentText = ""
                    Else
                        _currentText = SharedState.SinData(Ck, 18)
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                    _currentText = Messages.XAxisHead & SharedState.SinData(Ck, 9)
                Else
                    If SharedState.XAxisLabel = 0 Then
                        _currentText = Messages.XAxisHead & SharedState.SinData(Ck, 9)
                    ElseIf SharedState.XAxisLabel = 3 Then
                        _currentText = SharedState.SinData(Ck, 9)
                    Else
                        ' JikumeiHenko takes its input from AxisDirection and AxisNameNumber in
                        ' SharedState and returns it in JikuNameHen, so both must be set before
                        ' the call.
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = SharedState.SinData(Ck, 9)
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen

                    End If
                End If

                ' The first ScaleTransform(1, -1) inverts the vertical axis for the text and the
                ' second restores it, so the coordinates in between are in the inverted frame.
                Gr.ScaleTransform(1, -1)
                sizeF = Gr.MeasureString(_currentText, FontF, 4000, Format1)
                ' The X label is centred on the axis x from column 1, with its box ending 50 units
                ' before Int(_originY) in the inverted frame.
                fx = Int(Val(SharedState.SinData(Ck, 1))) - Math.Round(sizeF.Width / 2, 0)
                fy = Int(_originY) - Math.Round(sizeF.Height, 0) - 50
                Gr.DrawString(_currentText, FontF, Brush1, fx, fy)
                Gr.ScaleTransform(1, -1)
            ElseIf SharedState.SinData(Ck, 0) = 2 Then 'Y軸
                Brush1.Dispose()

                If Checkカラー印刷.Checked = True Then
                    If SharedState.SinData(Ck, 7) = 9 Then
                        Brush1 = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 125, 0)))
                    Else
                        Brush1 = New System.Drawing.SolidBrush(Drawing.Color.Red)
                    End If
                Else
                    Brush1 = New System.Drawing.SolidBrush(Drawing.Color.Black)
                End If
                If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                    If SharedState.SinData(Ck, 18) = Messages.BlankAxisName Then
                        _currentText = ""
                    Else
                        _currentText = SharedState.SinData(Ck, 18)
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                    _currentText = Messages.YAxisHead & SharedState.SinData(Ck, 9)
                Else
                    If SharedState.YAxisLabel = 0 Then
                        _currentText = Messages.YAxisHead & SharedState.SinData(Ck, 9)
                    ElseIf SharedState.YAxisLabel = 3 Then
                        _currentText = SharedState.SinData(Ck, 9)
                    Else
                        ' Direction 2 makes JikumeiHenko produce a Y-axis name from column 9.
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.SinData(Ck, 9)
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen
                    End If
                End If

                Gr.ScaleTransform(1, -1)
                sizeF = Gr.MeasureString(_currentText, FontF, 4000, Format1)
                ' The Y label is right-aligned to end 150 units left of _originX. Its y is negated
                ' because it is drawn in the inverted frame: axis y 1000 with text height 40 gives
                ' fy = -1000 - 20 = -1020.
                fx = Int(_originX) - 150 - Math.Round(sizeF.Width, 0)
                fy = -Int(Val(SharedState.SinData(Ck, 2))) - Math.Round(sizeF.Height / 2, 0)
                Gr.DrawString(_currentText, FontF, Brush1, fx, fy)
                Gr.ScaleTransform(1, -1)
            End If
        Next Ck
        FontF.Dispose()
        Brush1.Dispose()
        Format1.Dispose()
    End Sub

End Class
End Namespace
