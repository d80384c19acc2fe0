' Two drawing routines for this print form paint onto a Graphics in millimetre units.
' DrawPreciseEvaluationPage sets the shared margins PLeft and PTop from the offset fields and
' prints a version line and a description line above the top margin. It then stamps the same large
' silver text five times down the page and, when page printing is on, picks, draws and advances
' the page number in _pageNumber. DrawSectionHeader reads PLeft and PTop as the first routine
' leaves them, draws a titled band for _sectionIndex, scans CadData for a flag and may add a note.
' It leaves _currentY and _lastState for later drawing.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every string into the shared _currentText field before drawing it, so after this call
    ''' that field holds the page-number text, or the silver text when page printing is off.
    ''' </summary>
    Private Sub DrawPreciseEvaluationPage(aaes As Graphics)
        Dim p1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Bbrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim bFont As Font
        Dim csize As Single = 9
        Dim vstr As String = ""

        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)

        Dim sf As New StringFormat()
        Dim S101 As SizeF
        Dim PXX As Single
        Dim PYY As Single

        ' Every coordinate and size below is in millimetres because of this unit setting.
        aaes.PageUnit = System.Drawing.GraphicsUnit.Millimeter      'GraphicsUnit

        ' Small offsets are subtracted from a fixed margin: an offset of 3 gives PLeft = 17, while
        ' any offset above 5 pins PLeft at 15.
        If _leftOffset <= 5 Then
            PLeft = 20 - _leftOffset
        Else
            PLeft = 15
        End If

        ' An offset of 2 gives PTop = 13; above 5 it is pinned at 10.
        If _topOffset <= 5 Then
            PTop = 15 - _topOffset
        Else
            PTop = 10
        End If

        ' Centred page numbering pulls the left margin in by 4 mm for everything drawn on this
        ' page, including the section header that reads PLeft later.
        If Check頁印刷中央下.Checked = True Then
            PLeft -= 4
        End If

        ' Mid from position 5 drops the first four characters of VERSION. Val returns 0 for a
        ' blank or non-numeric prefix, so that case takes the default label.
        vstr = Messages.kjtw_nayose() & Mid(VERSION, 5)
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.kjtw_version() + vstr + VERSIONSUB + Messages.kjtw_version_kanzen()
        Else
            _currentText = _versionPrefix & Messages.kjtw_version_sep() & vstr & VERSIONSUB & Messages.kjtw_version_kanzen()
        End If

        csize = 8

        ' The 8 pt version line picks one of two fixed font families by comparing the shared print
        ' font with a message value.
        If SharedState.InsatuFont = Messages.kjqk_honbun() Then
            bFont = New Font(Messages.kjtw_mincho(), csize, FontStyle.Regular)
        Else
            bFont = New Font(Messages.kjtw_gothic(), csize, FontStyle.Regular)
        End If

        PXX = PLeft
        ' PTop - 10 draws into the top margin area: with PTop 15 the line sits at y = 5 mm, and
        ' the next line at y = 8 mm.
        PYY = PTop - 10
        aaes.DrawString(_currentText, bFont, Brushes.Black, PXX, PYY)

        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)

        ' Only values 0 to 5 replace _currentText here. Any other value leaves the version text in
        ' place, so it is printed a second time.
        If SindanNaiyoChk = 0 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu()
        ElseIf SindanNaiyoChk = 1 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu_kabe()
        ElseIf SindanNaiyoChk = 2 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu_kim()
        ElseIf SindanNaiyoChk = 3 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu_west()
        ElseIf SindanNaiyoChk = 4 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu_yane()
        ElseIf SindanNaiyoChk = 5 Then
            _currentText = Messages.kjtr_tokki_mokuzou() & EhimeSyosiki(3) & Messages.kjtr_tokki_ichibu_oku()
        End If

        PXX = PLeft
        PYY = PTop - 7
        aaes.DrawString(_currentText, bFont, Brushes.Black, PXX, PYY)

        ' This is a Double comparison, so only exactly 1.4 takes the wide branch, which centres
        ' the text on x = 205 instead of 105.
        If _layoutMode = 1.4 Then
            csize = 72
            bFont = New Font(Messages.kjqk_honbun(), csize, FontStyle.Bold)
            _currentText = Messages.kjtw_taisyo_hon_sita()
            ' Both branches measure once and reuse the size for all five copies, each centred on
            ' PTop + 40, 90, 140, 190 and 240 by subtracting half the width and height.
            S101 = aaes.MeasureString(_currentText, bFont, 5000, sf)

            PXX = 205 - S101.Width / 2
            PYY = PTop + 40 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 205 - S101.Width / 2
            PYY = PTop + 90 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 205 - S101.Width / 2
            PYY = PTop + 140 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 205 - S101.Width / 2
            PYY = PTop + 190 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 205 - S101.Width / 2
            PYY = PTop + 240 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

        Else
            csize = 72
            bFont = New Font(Messages.kjqk_honbun(), csize, FontStyle.Bold)
            _currentText = Messages.kjtw_taisyo_hon_tate()
            S101 = aaes.MeasureString(_currentText, bFont, 5000, sf)

            PXX = 105 - S101.Width / 2
            PYY = PTop + 40 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 105 - S101.Width / 2
            PYY = PTop + 90 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 105 - S101.Width / 2
            PYY = PTop + 140 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 105 - S101.Width / 2
            PYY = PTop + 190 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)

            PXX = 105 - S101.Width / 2
            PYY = PTop + 240 - S101.Height / 2
            aaes.DrawString(_currentText, bFont, Brushes.Silver, PXX, PYY)
        End If

        csize = 10.5
        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then
            ' The branch only jumps _pageNumber up to the sheet count plus one when that number is
            ' larger, so numbering is not moved backwards here.
            If _sheetKind = 31 And Check平面図.Checked = True And _
               _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.kjqk_pag() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _
               _sheetCounts(17) + Kaidate + 1 > 0 And _sheetCounts(17) + Kaidate + 1 > _pageNumber Then
                _currentText = Messages.kjqk_pag() & (_sheetCounts(17) + Kaidate + 1)
                _pageNumber = _sheetCounts(17) + Kaidate + 1

            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _
               _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.kjqk_pag() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' Without a cover page, a positive start number shifts the printed value:
                ' _pageNumber 3 with start 10 prints 3 + 10 - 1 = 12. A start of zero, a negative
                ' value or a non-numeric one prints _pageNumber unchanged.
                If Check表紙.Checked = True Then
                    _currentText = Messages.kjqk_pag() + CStr(_pageNumber)
                Else
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.kjqk_pag() + CStr(_pageNumber)
                    Else
                        _currentText = Messages.kjqk_pag() + CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If
                End If
            End If
            ' The increment follows the text choice, so the next page prints the next number.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.kjqk_pagend()
                S101 = aaes.MeasureString(_currentText, bFont, 1000, sf)
                ' For centred numbers, _layoutMode 1 centres on PLeft + 90, half of the 180 mm
                ' body width; any other mode, 1.4 included, centres on PLeft + 180. The text's
                ' bottom edge sits at PTop + 275.
                If _layoutMode = 1 Then
                    PXX = PLeft + 90 - S101.Width / 2
                Else
                    PXX = PLeft + 180 - S101.Width / 2
                End If
                PYY = PTop + 275 - S101.Height
                aaes.DrawString(_currentText, bFont, Brushes.Black, PXX, PYY)
            Else
                S101 = aaes.MeasureString(_currentText, bFont, 1000, sf)
                ' Top numbers are right-aligned so they end at PLeft + 175, or at PLeft + 385
                ' outside mode 1.
                If _layoutMode = 1 Then
                    PXX = PLeft + 175 - S101.Width
                Else
                    PXX = PLeft + 385 - S101.Width
                End If
                PYY = PTop - 10
                aaes.DrawString(_currentText, bFont, Brushes.Black, PXX, PYY)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the section title at PTop and moves _currentY below it. PLeft and PTop must already be
    ''' set, as DrawPreciseEvaluationPage does.
    ''' </summary>
    Private Sub DrawSectionHeader(aaet As Graphics)
        Dim string2() As Single
        Dim kk(1) As Object
        Dim kk1(1) As Object
        Dim bFont As Font
        Dim ix As Integer
        Dim KZI As Integer
        Dim csize As Single
        Dim Bbrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim p1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        csize = 9
        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)

        Dim Line1 As Single
        Dim Line2 As Single
        Dim sf As New StringFormat()
        Dim S100 As SizeF
        Dim Line3 As Object
        Dim Line4 As Object

        Dim pp As Point() = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}

        string2 = New Single(4) {}
        aaet.PageUnit = System.Drawing.GraphicsUnit.Millimeter      'GraphicsUnit

        ' Report number 2 gets a plain 12 pt title at PLeft + 5 between two rules. Any other value
        ' gets a grey 180 x 10 mm band with a centred 16 pt title, closed into a box by side
        ' lines.
        If HokokusyoBango = 2 Then
            p1.Width = 0.3
            _currentY = PTop
            _startY = _currentY
            aaet.DrawLine(p1, PLeft, _currentY, PLeft + 180, _currentY)
            csize = 12
            bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)

            ' A _sectionIndex outside 1 to 3 sets no title, so whatever _currentText already holds
            ' is drawn.
            If _sectionIndex = 1 Then
                _currentText = Messages.kjtt_syakutan()
            End If

            If _sectionIndex = 2 Then
                _currentText = Messages.kjtt_kaisyakutan()
            End If

            If _sectionIndex = 3 Then
                _currentText = Messages.kjtt_koujitan()
            End If

            S100 = aaet.MeasureString(_currentText, bFont, 5000, sf)

            Line1 = PLeft + 5
            ' Centres the text vertically in the 10 mm band: y + 5 - height / 2.
            Line2 = _currentY + 5 - (S100.Height / 2)

            aaet.DrawString(_currentText, bFont, Brushes.Black, Line1, Line2)

            _currentY = _currentY + 10
            aaet.DrawLine(p1, PLeft, _currentY, PLeft + 180, _currentY)

        Else
            p1.Width = 0.3

            _currentY = PTop
            _startY = _currentY

            Bbrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))      'ハッチングの色を生成します。

            string2(1) = PLeft
            string2(2) = _currentY
            string2(3) = 180
            string2(4) = 10

            aaet.FillRectangle(Bbrush, string2(1), string2(2), string2(3), string2(4))      'ソリッドハッチングで四角形を塗りつぶします。

            aaet.DrawLine(p1, PLeft, _currentY, PLeft + 180, _currentY)

            csize = 16
            bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)
            If _sectionIndex = 1 Then
                _currentText = Messages.kjtt_kentikutan_syakutan()
            End If

            If _sectionIndex = 2 Then
                _currentText = Messages.kjtt_kentikutan_kaisyakutan()
            End If

            If _sectionIndex = 3 Then
                _currentText = Messages.kjtt_kentikutan_koujitan()
            End If

            S100 = aaet.MeasureString(_currentText, bFont, 5000, sf)

            ' Centres horizontally in the 180 mm band: a 60 mm wide title starts at PLeft + 60.
            Line1 = PLeft + ((180 - S100.Width) / 2)
            Line2 = _currentY + 5 - (S100.Height / 2)

            aaet.DrawString(_currentText, bFont, Brushes.Black, Line1, Line2)

            _currentY = _currentY + 10
            aaet.DrawLine(p1, PLeft, _currentY, PLeft + 180, _currentY)

            aaet.DrawLine(p1, PLeft, _startY, PLeft, _currentY)
            aaet.DrawLine(p1, PLeft + 180, _startY, PLeft + 180, _currentY)

        End If

        ' KZI becomes 1 at the first row, from 1 to LineCount, whose column 8 equals the section,
        ' column 0 is 4 and column 24 is 1. Exit For ends the scan there.
        KZI = 0
        For ix = 1 To LineCount
            If Val(CadData(ix, 8)) = _sectionIndex And Val(CadData(ix, 0)) = 4 Then
                If Val(CadData(ix, 24)) = 1 Then
                    KZI = 1
                    Exit For
                End If
            End If
        Next ix

        csize = 9

        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)
        ' This line sits 3 mm below the band, right-aligned to end at PLeft + 165 and vertically
        ' centred on that y.
        _currentY = _currentY + 3
        _currentText = Messages.kjtt_kijyun_tuika()

        S100 = aaet.MeasureString(_currentText, bFont, 5000, sf)
        Line1 = (PLeft + 165) - S100.Width
        Line2 = _currentY - (S100.Height / 2)
        aaet.DrawString(_currentText, bFont, Brushes.Black, Line1, Line2)

        csize = 9
        bFont = New Font(SharedState.InsatuFont, csize, FontStyle.Regular)
        p1.Width = 0.2

        ' Line3 and Line4 give the x and y anchor of the note. Mode 1 anchors at PTop + 195 with x
        ' 60 or 22 less a small offset, depending on DanperUMUchk. Other modes anchor near x = 305
        ' at PTop + 30.
        If _layoutMode = 1 Then
            If DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    Line3 = 60 - _leftOffset
                Else
                    Line3 = 55
                End If

                Line4 = PTop + 195
            Else
                If _leftOffset <= 5 Then
                    Line3 = 22 - _leftOffset
                Else
                    Line3 = 17
                End If

                Line4 = PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                Line3 = 305 - _leftOffset
            Else
                Line3 = 300
            End If

            Line4 = PTop + 30
        End If

        ' When the matching checkbox on maincad is ticked for section 1 or 2, the empty branches
        ' skip the note entirely.
        If _sectionIndex = 1 And maincad.Check非木造割増1.Checked = True Then
        ElseIf _sectionIndex = 2 And maincad.Check非木造割増2.Checked = True Then
        Else
            If KZI <> 0 Then
                _currentText = Messages.kjtt_kekakuninjou()
                ' The height comes from the first message but is used to centre the second one,
                ' which is drawn 10 mm right of Line3.
                S100 = aaet.MeasureString(_currentText, bFont, 5000, sf)

                ' _currentY jumps to the note's anchor, so after this call its value depends on
                ' whether the note was drawn.
                _currentY = Line4 + 3.5

                _currentText = Messages.kjtt_kekakuninjou2()

                Line1 = Line3 + 10
                Line2 = _currentY - (S100.Height / 2)

                aaet.DrawString(_currentText, bFont, Brushes.Black, Line1, Line2)

            End If

        End If

        ' Set to 5 on every path through this routine.
        _lastState = 5
    End Sub

End Class
End Namespace
