' Counts how often each of eleven labels appears in two result grids and prints a report heading
' with a small table of those counts. FillKanaCounts zeroes rows 1 and 2 of SharedState.KanaITIRAN
' and then scans every cell of Table3Result1 and Table3Result2. When Check接合 is ticked, it scans
' only cells whose SetugoSiyo entry equals Messages.hnq. Each match adds one to the row for its
' grid. DrawHardwarePlanHeading reads those counts, so FillKanaCounts must run first for the
' printed numbers to be current. The heading also leaves _currentY just below the title band plus
' a 3-unit gap.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the per-label counts: row 0 of KanaITIRAN holds the labels, row 1 counts matches
    ''' from the first result grid, and row 2 counts matches from the second.
    ''' </summary>
    Private Sub FillKanaCounts()

        Dim sai1 As Integer
        Dim sai2 As Integer
        Dim sai3 As Integer

        Dim MojiData As String = ""
        Dim ite As String = ""

        ' Only rows 1 and 2 are reset; row 0 must survive because its labels are both the match
        ' keys and the text drawn in the table.
        For sai1 = 1 To 2
            For sai2 = 0 To 10

                SharedState.KanaITIRAN(sai1, sai2) = 0

            Next
        Next

        For sai2 = 1 To SharedState.HyoList2Count

            ' When HyoList1Count is zero, no cell is visited and every count stays zero.
            If SharedState.HyoList1Count <> 0 Then

                For sai1 = 1 To SharedState.HyoList1Count

                    If Check接合.Checked = True Then
                        ' Grid cells are read one index past the loop counters, so counter pair
                        ' (1,1) reads cell (2,2).
                        If SharedState.SetugoSiyo1(sai1 + 1, sai2 + 1) = Messages.hnq() Then
                            MojiData = SharedState.Table3Result1(sai1 + 1, sai2 + 1)
                        Else
                            MojiData = ""
                        End If
                    Else
                        MojiData = SharedState.Table3Result1(sai1 + 1, sai2 + 1)
                    End If

                    ite = MojiData
                    ' A leading character equal to Messages.imu is dropped before matching, so a
                    ' marked entry counts toward the same label as an unmarked one.
                    If Strings.Left(ite, 1) = Messages.imu() Then
                        ite = Mid(ite, 2)
                    End If


                    ' Every label is compared, so a value that matches no label adds nothing, and
                    ' a value equal to two identical labels increments both.
                    For sai3 = 0 To 10
                        If ite = SharedState.KanaITIRAN(0, sai3) Then
                            SharedState.KanaITIRAN(1, sai3) += 1
                        End If
                    Next

                    ' The same filter and stripping are repeated for the second grid, feeding row
                    ' 2 instead of row 1.
                    If Check接合.Checked = True Then
                        If SharedState.SetugoSiyo2(sai1 + 1, sai2 + 1) = Messages.hnq() Then
                            MojiData = SharedState.Table3Result2(sai1 + 1, sai2 + 1)
                        Else
                            MojiData = ""
                        End If
                    Else
                        MojiData = SharedState.Table3Result2(sai1 + 1, sai2 + 1)
                    End If

                    ite = MojiData
                    If Strings.Left(ite, 1) = Messages.imu() Then
                        ite = Mid(ite, 2)
                    End If

                    For sai3 = 0 To 10
                        If ite = SharedState.KanaITIRAN(0, sai3) Then
                            SharedState.KanaITIRAN(2, sai3) += 1
                        End If
                    Next

                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws the title band for the current _sectionIndex, a note line and, unless suppressed, the
    ''' 11-column count table, all positioned from SharedState.PLeft and PTop.
    ''' </summary>
    Private Sub DrawHardwarePlanHeading(ByVal oGraphics As Drawing.Graphics)

        Dim PenKei As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brh As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim x1() As Single
        Dim myFont As Font
        Dim index As Integer
        Dim kSize As Single

        kSize = 9
        myFont = New Font(SharedState.InsatuFont, kSize, FontStyle.Regular)

        Dim str念書き As Single
        Dim hei念書き As Single

        Dim F As New StringFormat
        ReDim x1(4)
        Dim stringSize As SizeF

        ' Report number 2 gets a plain left-aligned 12-point title between two rules; any other
        ' number gets a grey filled, fully boxed band with a centred 16-point title.
        If SharedState.HokokusyoBango = 2 Then

            PenKei.Width = 0.3

            _currentY = SharedState.PTop
            ' _startY records the band top so the side rules drawn later can span the whole band.
            _startY = _currentY
            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            kSize = 12
            ' The old font is disposed before each replacement so every Font created here is
            ' released.
            myFont.Dispose()
            myFont = New Font(SharedState.InsatuFont, kSize, FontStyle.Regular)

            If _sectionIndex = 1 Then _currentText = Messages.iru()
            If _sectionIndex = 2 Then _currentText = Messages.irv()

            stringSize = oGraphics.MeasureString(_currentText, myFont, 5000, F)

            str念書き = SharedState.PLeft + 5
            ' The band is 10 units tall, so _currentY + 5 is its middle, and subtracting half the
            ' text height centres the text vertically.
            hei念書き = _currentY + 5 - stringSize.Height / 2
            oGraphics.DrawString(_currentText, myFont, Brushes.Black, str念書き, hei念書き)

            _currentY += 10
            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

        Else

            PenKei.Width = 0.3

            _currentY = SharedState.PTop
            _startY = _currentY

            Brh.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            x1(1) = SharedState.PLeft
            x1(2) = _currentY
            x1(3) = 180
            x1(4) = 10
            oGraphics.FillRectangle(Brh, x1(1), x1(2), x1(3), x1(4))
            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)


            kSize = 16
            myFont.Dispose()
            myFont = New Font(SharedState.InsatuFont, kSize, FontStyle.Regular)

            If _sectionIndex = 1 Then _currentText = Messages.irw()
            If _sectionIndex = 2 Then _currentText = Messages.irx()

            stringSize = oGraphics.MeasureString(_currentText, myFont, 5000, F)

            ' Horizontal centring within the 180-wide band: a title 60 wide starts at PLeft + 60.
            str念書き = SharedState.PLeft + ((180 - stringSize.Width) / 2)
            hei念書き = _currentY + 5 - stringSize.Height / 2
            oGraphics.DrawString(_currentText, myFont, Brushes.Black, str念書き, hei念書き)

            _currentY += 10
            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            oGraphics.DrawLine(PenKei, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

        End If

        kSize = 9
        myFont.Dispose()
        myFont = New Font(SharedState.InsatuFont, kSize, FontStyle.Regular)

        _currentY += 3
        _currentText = Messages.iry()

        stringSize = oGraphics.MeasureString(_currentText, myFont, 5000, F)

        ' The note is right-aligned so that it ends at PLeft + 165, 3 units below the band.
        str念書き = SharedState.PLeft + 165 - stringSize.Width
        hei念書き = _currentY - stringSize.Height / 2
        oGraphics.DrawString(_currentText, myFont, Brushes.Black, str念書き, hei念書き)

        kSize = 9
        myFont.Dispose()
        myFont = New Font(SharedState.InsatuFont, kSize, FontStyle.Regular)

        ' A ticked Check金物数量 skips the count table entirely.
        If Check金物数量.Checked = True Then
        Else
            PenKei.Width = 0.1

            Dim X2
            Dim Y2

            ' Layout mode 1 puts the table near (39, 225) and any other mode near (270, 20).
            ' Offsets up to 5 are subtracted in full and larger ones are clamped to 5, so
            ' _leftOffset 3 gives X2 = 36 and 8 gives 34.
            If _layoutMode = 1 Then

                If _leftOffset <= 5 Then
                    X2 = 39 - _leftOffset
                Else
                    X2 = 39 - 5
                End If
                If _topOffset <= 5 Then
                    Y2 = 225 - _topOffset
                Else
                    Y2 = 225 - 5
                End If

            Else

                If _leftOffset <= 5 Then
                    X2 = 270 - _leftOffset
                Else
                    X2 = 270 - 5
                End If
                If _topOffset <= 5 Then
                    Y2 = 20 - _topOffset
                Else
                    Y2 = 20 - 5
                End If

            End If

            '横
            For index = 0 To 2
                ' Three horizontal rules spaced 7 apart form two rows, 14 units tall in total.
                x1(1) = X2
                x1(2) = Y2 + index * 7
                x1(3) = X2 + 132
                x1(4) = Y2 + index * 7
                oGraphics.DrawLine(PenKei, x1(1), x1(2), x1(3), x1(4))
            Next

            ' Eleven vertical lines at 12-unit spacing form the left edges of the cells; the right
            ' edge at X2 + 132 (11 × 12) is drawn after the loop.
            For index = 0 To 10
                x1(1) = X2 + index * 12
                x1(2) = Y2
                x1(3) = X2 + index * 12
                x1(4) = Y2 + 7 * 2
                oGraphics.DrawLine(PenKei, x1(1), x1(2), x1(3), x1(4))

                _currentText = SharedState.KanaITIRAN(0, index)

                stringSize = oGraphics.MeasureString(_currentText, myFont, 3000, F)

                ' Each label is centred in its cell at X2 + 6 + index × 12, with 3.5 as the middle
                ' of the upper row.
                str念書き = X2 + 6 + (index * 12) - stringSize.Width / 2
                hei念書き = Y2 + 3.5 - stringSize.Height / 2
                oGraphics.DrawString(_currentText, myFont, Brushes.Black, str念書き, hei念書き)


                If _sectionIndex = 1 Then
                    _currentText = SharedState.KanaITIRAN(1, index)
                ElseIf _sectionIndex = 2 Then
                    _currentText = SharedState.KanaITIRAN(2, index)
                End If

                stringSize = oGraphics.MeasureString(_currentText, myFont, 3000, F)

                str念書き = X2 + 6 + (index * 12) - stringSize.Width / 2
                ' The count for the current section goes in the lower row, whose middle is 10.5.
                hei念書き = Y2 + 10.5 - stringSize.Height / 2
                oGraphics.DrawString(_currentText, myFont, Brushes.Black, str念書き, hei念書き)

            Next

            x1(1) = X2 + 132
            x1(2) = Y2
            x1(3) = X2 + 132
            x1(4) = Y2 + 7 * 2
            oGraphics.DrawLine(PenKei, x1(1), x1(2), x1(3), x1(4))

        End If

        ' All GDI objects created in this method are released here, including the font last
        ' created.
        myFont.Dispose()
        F.Dispose()
        Brh.Dispose()
        PenKei.Dispose()

    End Sub

End Class
End Namespace
