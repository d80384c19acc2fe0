' Draws the per-joint labels of a printed plan onto a Graphics surface for one of two sections,
' chosen by _sectionIndex. For every grid point it picks a label: either the raw result from that
' section's result table or, when the joint checkbox is on, a fixed text chosen by the point's
' joint spec code. It can also draw a formatted N value below the label. It then draws a gray,
' black-outlined circle on points whose N value falls in a band enabled in HDhyojiChk. All
' positions come from row 0 and column 0 of Table3Result1, read through SharedState.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Each pass flips the Y axis for text and flips it back before the circle, so the Graphics
    ''' transform is left as it was found. The Continue For that skips a circle sits after the
    ''' second flip for that reason.
    ''' </summary>
    Private Sub DrawCells(ByVal g As Graphics)
        ' These are replaced whenever a circle is drawn, and whichever instances are current at
        ' the end are disposed once at the bottom.
        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' Only elements 1 and 2 are used, as the circle's top-left corner.
        Dim ko(6) As Single

        Dim i As Integer, j As Integer
        Dim f As Single
        f = 9.0!
        Dim fo As New Font(SharedState.InsatuFont, f, FontStyle.Regular)
        Dim sf As New StringFormat

        ' The font size shrinks as _scale grows: _scale 1 gives 600 / 2 = 300, and in the 1.4
        ' layout Fix(300 / 1.4) = 214.
        f = 600 / (1 + _scale)

        If _layoutMode = 1.4 Then
            f = Fix(f / 1.4)
        End If

        ' The 9-point font made above is never drawn with; it is discarded here for one of the
        ' computed size.
        fo.Dispose()
        ' The face depends on whether the chosen print font equals one specific name; both
        ' branches use the size just computed.
        If SharedState.InsatuFont = Messages.ә() Then
            fo = New Font(Messages.hqg(), f, FontStyle.Regular)
        Else
            fo = New Font(Messages.idx(), f, FontStyle.Regular)
        End If

        ' Grid points are stored from index 2 in the result tables; index 0 of each dimension
        ' holds the coordinate of that column or row.
        For i = 0 To SharedState.SetugoTenX - 1
            For j = 0 To SharedState.SetugoTenY - 1
                ' Text is drawn with Y flipped, so the y positions below are negated.
                g.ScaleTransform(1.0!, -1.0!)

                ' The colour must be set on every pass because drawing a circle replaces sb with a
                ' gray brush.
                If Checkカラー印刷.Checked = True Then
                    sb.Color = Color.Red
                Else
                    sb.Color = Color.Black
                End If

                ' Any _sectionIndex other than 1 or 2 leaves _currentText as it was from the
                ' previous pass.
                If _sectionIndex = 1 Then

                    ' In joint mode only points whose spec code matches hnq show the table result;
                    ' other recognised codes map to fixed texts and unknown codes leave the point
                    ' blank. With the box off, every point shows its table result.
                    If Check接合.Checked = True Then
                        If SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hnq() Then
                            _currentText = SharedState.Table3Result1(i + 2, j + 2)
                        ElseIf SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hno() Then
                            _currentText = Messages.irz()
                        ElseIf SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hnl() Then
                            _currentText = Messages.isa()
                        ElseIf SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.ª() Then
                            _currentText = Messages.isb()
                        ElseIf SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hng() Then
                            _currentText = Messages.isc()
                        Else
                            _currentText = ""
                        End If
                    Else
                        _currentText = SharedState.Table3Result1(i + 2, j + 2)
                    End If

                ElseIf _sectionIndex = 2 Then

                    ' Same mapping as section 1, read from the section 2 tables.
                    If Check接合.Checked = True Then
                        If SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hnq() Then
                            _currentText = SharedState.Table3Result2(i + 2, j + 2)
                        ElseIf SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hno() Then
                            _currentText = Messages.irz()
                        ElseIf SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hnl() Then
                            _currentText = Messages.isa()
                        ElseIf SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.ª() Then
                            _currentText = Messages.isb()
                        ElseIf SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hng() Then
                            _currentText = Messages.isc()
                        Else
                            _currentText = ""
                        End If
                    Else
                        _currentText = SharedState.Table3Result2(i + 2, j + 2)
                    End If
                End If

                ' One specific result text is swapped for another before drawing.
                If _currentText = Messages.isd() Then
                    _currentText = Messages.hwy()
                End If

                '文字を印字する座標を求める
                Dim t As SizeF = g.MeasureString(_currentText, fo, 2000, sf)
                Dim x As Single, y As Single

                ' The label sits 70 units right of the point, so a column coordinate of 1000 gives
                ' x = 1070. Val turns a blank or non-numeric coordinate into 0.
                x = Int(Val(SharedState.Table3Result1(i + 2, 0)) + 70)
                y = -Int(Val(SharedState.Table3Result1(0, j + 2)) - 100)    'y座標は反転しているので負にする

                ' The 1.4 layout uses an offset of 80 instead of 100.
                If _layoutMode = 1.4 Then
                    y = -Int(Val(SharedState.Table3Result1(0, j + 2)) - 80)
                End If

                '文字を印字する
                g.DrawString(_currentText, fo, sb, x, y)

                'N値を描く

                If CheckＮ値表示.Checked = True Then

                    ' The N value is blank when the result cell is empty or starts with the imu
                    ' prefix; otherwise SetugoKekka is formatted with ieo. In joint mode only hnq
                    ' points get a value.
                    If _sectionIndex = 1 Then
                        If Check接合.Checked = False Then
                            If SharedState.Table3Result1(i + 2, j + 2) = "" Then
                                _currentText = ""
                            ElseIf Strings.Left(SharedState.Table3Result1(i + 2, j + 2), 1) = Messages.imu() Then
                                _currentText = ""
                            Else
                                _currentText = Format(SharedState.SetugoKekka1(i + 2, j + 2), Messages.ieo())
                            End If
                        ElseIf Check接合.Checked = True Then

                            If SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hnq() Then
                                If SharedState.Table3Result1(i + 2, j + 2) = "" Then
                                    _currentText = ""
                                ElseIf Strings.Left(SharedState.Table3Result1(i + 2, j + 2), 1) = Messages.imu() Then
                                    _currentText = ""
                                Else
                                    _currentText = Format(SharedState.SetugoKekka1(i + 2, j + 2), Messages.ieo())
                                End If
                            Else
                                _currentText = ""
                            End If
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If Check接合.Checked = False Then
                            If SharedState.Table3Result2(i + 2, j + 2) = "" Then
                                _currentText = ""
                            ElseIf Strings.Left(SharedState.Table3Result2(i + 2, j + 2), 1) = Messages.imu() Then
                                _currentText = ""
                            Else
                                _currentText = Format(SharedState.SetugoKekka2(i + 2, j + 2), Messages.ieo())
                            End If
                        ElseIf Check接合.Checked = True Then

                            If SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hnq() Then
                                If SharedState.Table3Result2(i + 2, j + 2) = "" Then
                                    _currentText = ""
                                ElseIf Strings.Left(SharedState.Table3Result2(i + 2, j + 2), 1) = Messages.imu() Then
                                    _currentText = ""
                                Else
                                    _currentText = Format(SharedState.SetugoKekka2(i + 2, j + 2), Messages.ieo())
                                End If
                            Else
                                _currentText = ""
                            End If
                        End If
                    End If


                    t = g.MeasureString(_currentText, fo, 2000, sf)

                    x = Int(Val(SharedState.Table3Result1(i + 2, 0)) + 70)
                    ' The N value sits 200 units beneath the label, or 140 in the 1.4 layout,
                    ' since the offsets are 300 and 220 against 100 and 80.
                    y = -Int(Val(SharedState.Table3Result1(0, j + 2)) - 300)    'y座標は反転しているので負にする

                    If _layoutMode = 1.4 Then
                        y = -Int(Val(SharedState.Table3Result1(0, j + 2)) - 220)
                    End If

                    '文字を印字する
                    g.DrawString(_currentText, fo, sb, x, y)

                End If

                'x軸基準で軸を正しくする。

                g.ScaleTransform(1.0!, -1.0!)

                '円を描く

                If _sectionIndex = 1 Then
                    ' Bands are lower-exclusive and upper-inclusive: above 5.6, 4.7–5.6, 3.7–4.7,
                    ' 2.8–3.7, 1.8–2.8 and 1.6–1.8, gated by HDhyojiChk(5) down to (0). The first
                    ' enabled band that matches draws the circle, so a value of 1.6 or less, or a
                    ' non-numeric one that Val reads as 0, never does. In section 1 a point also
                    ' qualifies by its section 2 value when its section 1 result cell is
                    ' non-empty.
                    If Check接合.Checked = False OrElse SharedState.SetugoSiyo1(i + 2, j + 2) = Messages.hnq() Then
                        If (SharedState.HDhyojiChk(5) = 1) And (Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 5.6 Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 5.6)) Then
                        ElseIf (SharedState.HDhyojiChk(4) = 1) And ((Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 4.7 And Val(SharedState.SetugoKekka1(i + 2, j + 2)) <= 5.6) Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 4.7 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 5.6)) Then
                        ElseIf (SharedState.HDhyojiChk(3) = 1) And ((Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 3.7 And Val(SharedState.SetugoKekka1(i + 2, j + 2)) <= 4.7) Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 3.7 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 4.7)) Then
                        ElseIf (SharedState.HDhyojiChk(2) = 1) And ((Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 2.8 And Val(SharedState.SetugoKekka1(i + 2, j + 2)) <= 3.7) Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 2.8 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 3.7)) Then
                        ElseIf (SharedState.HDhyojiChk(1) = 1) And ((Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 1.8 And Val(SharedState.SetugoKekka1(i + 2, j + 2)) <= 2.8) Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 1.8 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 2.8)) Then
                        ElseIf (SharedState.HDhyojiChk(0) = 1) And ((Val(SharedState.SetugoKekka1(i + 2, j + 2)) > 1.6 And Val(SharedState.SetugoKekka1(i + 2, j + 2)) <= 1.8) Or (SharedState.Table3Result1(i + 2, j + 2) <> "" And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 1.6 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 1.8)) Then
                        Else
                            ' This skips only the circle; both Y flips for this point have already
                            ' run.
                            Continue For
                        End If
                        ' The gray brush stays current into the next pass, where its colour is
                        ' reset before any text is drawn.
                        p.Dispose()
                        sb.Dispose()
                        p = New Pen(Brushes.Black)
                        sb = New SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208)))

                        ' The circle is 340 across and centred on the point: a coordinate of 1000
                        ' gives a left edge of 830 and a span from 830 to 1170. Y is not negated
                        ' here because the flip was already undone.
                        ko(1) = Int(Val(SharedState.Table3Result1(i + 2, 0))) - 170
                        ko(2) = Int(Val(SharedState.Table3Result1(0, j + 2))) - 170

                        g.FillEllipse(sb, ko(1), ko(2), 340!, 340!)

                        ' The outline is 30 units wide, drawn over the filled area.
                        p.Width = 30.0!
                        g.DrawEllipse(p, ko(1), ko(2), 340!, 340!)

                    End If
                ElseIf _sectionIndex = 2 Then
                    ' Section 2 applies the same bands to its own value only.
                    If Check接合.Checked = False OrElse SharedState.SetugoSiyo2(i + 2, j + 2) = Messages.hnq() Then
                        If (SharedState.HDhyojiChk(5) = 1 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 5.6) Then
                        ElseIf (SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 4.7 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 5.6)) Then
                        ElseIf (SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 3.7 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 4.7)) Then
                        ElseIf (SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 2.8 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 3.7)) Then
                        ElseIf (SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 1.8 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 2.8)) Then
                        ElseIf (SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka2(i + 2, j + 2)) > 1.6 And Val(SharedState.SetugoKekka2(i + 2, j + 2)) <= 1.8)) Then
                        Else
                            Continue For
                        End If
                        p.Dispose()
                        sb.Dispose()
                        p = New Pen(Brushes.Black)
                        sb = New SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208)))

                        ' Section 2 circles are also placed from Table3Result1's coordinates.
                        ko(1) = Int(Val(SharedState.Table3Result1(i + 2, 0))) - 170
                        ko(2) = Int(Val(SharedState.Table3Result1(0, j + 2))) - 170

                        g.FillEllipse(sb, ko(1), ko(2), 340!, 340!)

                        p.Width = 30.0!
                        g.DrawEllipse(p, ko(1), ko(2), 340!, 340!)

                    End If
                End If
            Next
        Next

        ' This disposes whichever pen and brush are current, including any replacements made for
        ' circles.
        fo.Dispose()
        sf.Dispose()
        p.Dispose()
        sb.Dispose()

    End Sub

    Private Sub ResetLayout3()

    End Sub

End Class
End Namespace
