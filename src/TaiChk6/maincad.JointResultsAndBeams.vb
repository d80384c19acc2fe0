' Draws joint results and CAD rectangles onto the form's shared _graphics surface, reading all
' data from SharedState. DrawJointResults walks the SetugoTenX by SetugoTenY joint grid, with
' Kaisu choosing the 1 or 2 tables. At each joint it writes a text label, optionally writes a
' formatted value below it, and fills a circle when a value falls in a band whose HDhyojiChk flag
' is set. DrawCadRectangles outlines the CadData rows of type 7 that belong to the current Kaisu.
' Both methods create their own pens, brushes and fonts and dispose them on each exit path.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub DrawJointResults()
        ' Only SP(1) and SP(2) are used: the joint's x, read from column 0 of Table3Result1, and
        ' its y, read from row 0.
        Dim SP(4) As Integer

        Dim LFont As Font
        Dim I As Integer
        Dim J As Integer
        Dim LFontSize As Integer
        Dim _MyBrush As SolidBrush
        Dim _MyPen As Pen
        Dim PX As Single
        Dim PY As Single

        Dim FMT As StringFormat

        Dim MD As SizeF

        Dim PS As String

        PS = ""

        _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)))
        _MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(&H33, 0, &HCC)))
        ' The base size shrinks in inverse proportion once scaleFactor exceeds 0.04. For example,
        ' scaleFactor 0.08 gives Fix(220 * 0.04 / 0.08) = 110, and any scaleFactor at or below
        ' 0.04 keeps 220.
        LFontSize = 220
        If SharedState.scaleFactor > 0.04 Then
            LFontSize = Fix(LFontSize * 0.04 / SharedState.scaleFactor)
        End If
        LFont = New Font(Messages.hqg(), LFontSize, FontStyle.Bold)

        FMT = New StringFormat

        ' Nothing is drawn unless SetugoKekkaKeisanCHK is True, so the objects made above are
        ' released before leaving.
        If SharedState.SetugoKekkaKeisanCHK = True Then
        Else
            _MyBrush.Dispose()
            _MyPen.Dispose()
            LFont.Dispose()
            FMT.Dispose()
            Exit Sub
        End If


        ' KanaHyojiCHK = 3 suppresses every joint's label, value and circle.
        If SharedState.KanaHyojiCHK = 3 Then
            _MyBrush.Dispose()
            _MyPen.Dispose()
            LFont.Dispose()
            FMT.Dispose()
            Exit Sub
        End If

        ' Joint data sits at index +2 in each table, because row 0 and column 0 of Table3Result1
        ' hold the joint coordinates.
        For I = 0 To SharedState.SetugoTenX - 1

            For J = 0 To SharedState.SetugoTenY - 1

                ' The brush and font are rebuilt for every joint because the circle step at the
                ' end of the previous joint left a grey or pink brush in _MyBrush.
                _MyBrush.Dispose()
                LFont.Dispose()
                _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                LFont = New Font(Messages.hqg(), LFontSize, FontStyle.Regular)


                ' With the 接合部仕様 menu unchecked, the label is the Table3Result cell with one
                ' leading Messages.imu character removed. With it checked, the SetugoSiyo code
                ' decides: hnq shows that same cell, four other codes map to fixed message texts,
                ' and any other code gives an empty label.
                If SharedState.Kaisu = 1 Then

                    If 接合部仕様ToolStripMenuItem.Checked = False Then

                        PS = SharedState.Table3Result1(I + 2, J + 2)

                        If Strings.Left(PS, 1) = Messages.imu Then
                            PS = Mid(PS, 2)
                        End If

                    Else

                        If 接合部仕様ToolStripMenuItem.Checked Then

                            If SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.hnq Then

                                PS = SharedState.Table3Result1(I + 2, J + 2)

                                If Strings.Left(PS, 1) = Messages.imu Then
                                    PS = Mid(PS, 2)
                                End If

                            ElseIf SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.hno Then

                                PS = Messages.irz

                            ElseIf SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.hnl Then

                                PS = Messages.isa

                            ElseIf SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.ª Then

                                PS = Messages.isb

                            ElseIf SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.hng Then

                                PS = Messages.isc

                            Else
                                PS = ""
                            End If

                        Else
                            Continue For
                        End If

                    End If


                ElseIf SharedState.Kaisu = 2 Then

                    If 接合部仕様ToolStripMenuItem.Checked = False Then

                        PS = SharedState.Table3Result2(I + 2, J + 2)

                        If Strings.Left(PS, 1) = Messages.imu Then
                            PS = Mid(PS, 2)
                        End If

                    Else

                        If 接合部仕様ToolStripMenuItem.Checked Then

                            If SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.hnq Then

                                PS = SharedState.Table3Result2(I + 2, J + 2)

                                If Strings.Left(PS, 1) = Messages.imu Then
                                    PS = Mid(PS, 2)
                                End If

                            ElseIf SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.hno Then

                                PS = Messages.irz

                            ElseIf SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.hnl Then

                                PS = Messages.isa

                            ElseIf SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.ª Then

                                PS = Messages.isb

                            ElseIf SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.hng Then

                                PS = Messages.isc

                            Else
                                PS = ""
                            End If

                        Else
                            Continue For
                        End If

                    End If
                End If

                ' With SetugoHeimenChk = 1, a label containing Messages.oms skips this joint's
                ' label, value and circle, jumping to the end of the inner loop.
                If SharedState.SetugoHeimenChk = 1 Then
                    If InStr(PS, Messages.oms) > 0 Then
                        GoTo Label1
                    End If
                End If

                If PS = Messages.isd Then
                    PS = Messages.hwy
                End If

                ' Text is drawn inside a temporary vertical flip that the second ScaleTransform
                ' undoes. The y coordinate is negated, so in flipped space the text origin is the
                ' joint offset by 100 on each axis. The measured size in MD is not used for
                ' placement.
                _graphics.ScaleTransform(1, -1)
                SP(1) = Int(Val(SharedState.Table3Result1(I + 2, 0)))
                SP(2) = Int(Val(SharedState.Table3Result1(0, J + 2)))
                MD = _graphics.MeasureString(PS, LFont, 3000, FMT)
                PX = SP(1) + 100
                PY = -SP(2) + 100
                _graphics.DrawString(PS, LFont, _MyBrush, PX, PY)
                _graphics.ScaleTransform(1, -1)

                ' The brush and font are fresh again before the optional value line.
                _MyBrush.Dispose()
                LFont.Dispose()
                _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                LFont = New Font(Messages.hqg(), LFontSize, FontStyle.Regular)

                ' KanaHyojiCHK = 2 adds the SetugoKekka value, formatted with Messages.ieo, 300
                ' units further along y than the label. When the menu is checked, only joints
                ' whose SetugoSiyo code is hnq get a value.
                If SharedState.KanaHyojiCHK = 2 Then

                    If SharedState.Kaisu = 1 Then

                        If 接合部仕様ToolStripMenuItem.Checked = False Then
                            PS = Format(SharedState.SetugoKekka1(I + 2, J + 2), Messages.ieo)

                        Else
                            If 接合部仕様ToolStripMenuItem.Checked Then

                                If SharedState.SetugoSiyo1(I + 2, J + 2) <> Messages.hnq Then
                                    GoTo Label2
                                End If
                                PS = Format(SharedState.SetugoKekka1(I + 2, J + 2), Messages.ieo)
                            End If
                        End If
                    ElseIf SharedState.Kaisu = 2 Then

                        If 接合部仕様ToolStripMenuItem.Checked = False Then
                            PS = Format(SharedState.SetugoKekka2(I + 2, J + 2), Messages.ieo)
                        Else
                            If 接合部仕様ToolStripMenuItem.Checked Then

                                If SharedState.SetugoSiyo2(I + 2, J + 2) <> Messages.hnq Then
                                    GoTo Label2
                                End If
                                PS = Format(SharedState.SetugoKekka2(I + 2, J + 2), Messages.ieo)
                            End If
                        End If

                    End If

                    ' A formatted result identical to the Messages.ieo pattern text is not drawn.
                    If PS = Messages.ieo Then
                        GoTo Label2
                    End If

                    _graphics.ScaleTransform(1, -1)
                    SP(1) = Int(Val(SharedState.Table3Result1(I + 2, 0)))
                    SP(2) = Int(Val(SharedState.Table3Result1(0, J + 2)))
                    MD = _graphics.MeasureString(PS, LFont, 3000, FMT)
                    PX = SP(1) + 100
                    PY = -SP(2) + 400
                    _graphics.DrawString(PS, LFont, _MyBrush, PX, PY)
                    _graphics.ScaleTransform(1, -1)

                End If
Label2:

                ' The circle defaults to a black outline with a grey fill.
                _MyPen.Dispose()
                _MyBrush.Dispose()
                _MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
                _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128)))

                If SharedState.Kaisu = 1 Then

                    ' Circles are tested only when the menu is unchecked or the joint's
                    ' SetugoSiyo1 code is hnq.
                    If 接合部仕様ToolStripMenuItem.Checked = 0 OrElse SharedState.SetugoSiyo1(I + 2, J + 2) = Messages.hnq Then

                        ' Each empty branch means "draw". HDhyojiChk(0) through (5) enable the
                        ' bands (1.6, 1.8], (1.8, 2.8], (2.8, 3.7], (3.7, 4.7], (4.7, 5.6] and
                        ' above 5.6. In this branch a joint qualifies if either SetugoKekka1 or
                        ' SetugoKekka2 lies in an enabled band. For example, a value of 3.0 draws
                        ' only when HDhyojiChk(2) = 1, unless the other value hits an enabled
                        ' band. Values at or below 1.6 never draw.
                        If (SharedState.HDhyojiChk(5) = 1 And (Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 5.6 Or Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 5.6)) Then

                        ElseIf (SharedState.HDhyojiChk(4) = 1 And ((Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 4.7 And Val(SharedState.SetugoKekka1(I + 2, J + 2)) <= 5.6) Or (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 4.7 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 5.6))) Then

                        ElseIf (SharedState.HDhyojiChk(3) = 1 And ((Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 3.7 And Val(SharedState.SetugoKekka1(I + 2, J + 2)) <= 4.7) Or (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 3.7 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 4.7))) Then

                        ElseIf (SharedState.HDhyojiChk(2) = 1 And ((Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 2.8 And Val(SharedState.SetugoKekka1(I + 2, J + 2)) <= 3.7) Or (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 2.8 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 3.7))) Then

                        ElseIf (SharedState.HDhyojiChk(1) = 1 And ((Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 1.8 And Val(SharedState.SetugoKekka1(I + 2, J + 2)) <= 2.8) Or (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 1.8 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 2.8))) Then

                        ElseIf (SharedState.HDhyojiChk(0) = 1 And ((Val(SharedState.SetugoKekka1(I + 2, J + 2)) > 1.6 And Val(SharedState.SetugoKekka1(I + 2, J + 2)) <= 1.8) Or (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 1.6 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 1.8))) Then

                        Else
                            ' Continue For skips the circle and goes straight to the next J, just
                            ' as reaching Label1 would.
                            Continue For

                        End If

                        ' A joint with an empty Table3Result1 cell is marked with a red outline
                        ' and pink fill instead of black and grey.
                        If SharedState.Table3Result1(I + 2, J + 2) = "" Then
                            _MyPen.Dispose()
                            _MyBrush.Dispose()
                            _MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                            _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 255)))
                        End If

                        ' The circle uses the unflipped coordinates: a 340-unit diameter centred
                        ' on the joint.
                        SP(1) = Int(Val(SharedState.Table3Result1(I + 2, 0)))
                        SP(2) = Int(Val(SharedState.Table3Result1(0, J + 2)))

                        _graphics.FillEllipse(_MyBrush, SP(1) - 170, SP(2) - 170, 340, 340)
                        _graphics.DrawEllipse(_MyPen, SP(1) - 170, SP(2) - 170, 340, 340)

                    End If

                ElseIf SharedState.Kaisu = 2 Then

                    If 接合部仕様ToolStripMenuItem.Checked = 0 OrElse SharedState.SetugoSiyo2(I + 2, J + 2) = Messages.hnq Then

                        ' Unlike the Kaisu = 1 branch, only SetugoKekka2 is tested against the
                        ' bands, and the empty-cell colour change is not applied.
                        If (SharedState.HDhyojiChk(5) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 5.6)) Then

                        ElseIf (SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 4.7 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 5.6)) Then

                        ElseIf (SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 3.7 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 4.7)) Then

                        ElseIf (SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 2.8 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 3.7)) Then

                        ElseIf (SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 1.8 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 2.8)) Then

                        ElseIf (SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka2(I + 2, J + 2)) > 1.6 And Val(SharedState.SetugoKekka2(I + 2, J + 2)) <= 1.8)) Then

                        Else
                            Continue For

                        End If

                        ' Coordinates still come from Table3Result1 for Kaisu = 2, so both sets
                        ' share one joint layout.
                        SP(1) = Int(Val(SharedState.Table3Result1(I + 2, 0)))
                        SP(2) = Int(Val(SharedState.Table3Result1(0, J + 2)))

                        _graphics.FillEllipse(_MyBrush, SP(1) - 170, SP(2) - 170, 340, 340)
                        _graphics.DrawEllipse(_MyPen, SP(1) - 170, SP(2) - 170, 340, 340)

                    End If

                End If

Label1:
            Next J
        Next I

        ' These objects are the last ones created inside the loop; earlier ones were disposed as
        ' they were replaced.
        _MyBrush.Dispose()
        _MyPen.Dispose()
        LFont.Dispose()
        FMT.Dispose()

    End Sub

    ''' <summary>
    ''' Each CadData row from 1 to LineCount whose column 8 equals Kaisu and whose column 0 is 7
    ''' becomes an axis-aligned rectangle. It spans the endpoints in columns 1 to 4, padded by 60 on
    ''' every side. Rows whose column 7 is 5 get a pink fill with a magenta outline; all other
    ''' matching rows get a purple outline only.
    ''' </summary>
    Private Sub DrawCadRectangles()
        Dim G As Integer
        Dim _MyBrush As SolidBrush
        Dim _MyPen As Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(&H33, 0, &HCC)))
        Dim myRect As Rectangle

        _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

        ' With no lines there is nothing to draw, so the pen and brush are released at once.
        If SharedState.LineCount = 0 Then
            _MyBrush.Dispose()
            _MyPen.Dispose()
            Exit Sub
        End If

        For G = 1 To SharedState.LineCount

            If Val(SharedState.CadData(G, 8)) = SharedState.Kaisu And Val(SharedState.CadData(G, 0)) = 7 Then

                ' The smaller of the two x values minus the padding gives the left edge, so
                ' endpoints can come in either order.
                If Val(SharedState.CadData(G, 1)) < Val(SharedState.CadData(G, 3)) Then
                    myRect.X = Int(Val(SharedState.CadData(G, 1))) - 60
                Else
                    myRect.X = Int(Val(SharedState.CadData(G, 3))) - 60
                End If

                If Val(SharedState.CadData(G, 2)) < Val(SharedState.CadData(G, 4)) Then
                    myRect.Y = Int(Val(SharedState.CadData(G, 2))) - 60
                Else
                    myRect.Y = Int(Val(SharedState.CadData(G, 4))) - 60
                End If

                ' The span plus 120 adds 60 of padding on both sides. For example, endpoints
                ' (1000, 2000) and (400, 2000) give X = 340, Y = 1940, width 720 and height 120,
                ' so even a horizontal line gets a visible band.
                myRect.Width = Int(Math.Abs(Val(SharedState.CadData(G, 1)) - Val(SharedState.CadData(G, 3)))) + 120
                myRect.Height = Int(Math.Abs(Val(SharedState.CadData(G, 2)) - Val(SharedState.CadData(G, 4)))) + 120

                ' The brush and pen are recreated for each drawn rectangle, so colours never carry
                ' over from a previous row.
                If Val(SharedState.CadData(G, 7)) = 5 Then
                    _MyBrush.Dispose()
                    _MyBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 255)))
                    _graphics.FillRectangle(_MyBrush, myRect)
                    _MyPen.Dispose()
                    _MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 255)))
                    _graphics.DrawRectangle(_MyPen, myRect)
                Else
                    _MyPen.Dispose()
                    _MyPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(204, 0, 255)))
                    _graphics.DrawRectangle(_MyPen, myRect)
                End If
            End If

        Next G

        _MyBrush.Dispose()
        _MyPen.Dispose()

    End Sub


End Class
End Namespace
