Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ' True while a two-point move runs (the buffer is then moved, not copied).
    Private ShiteiIdo As Boolean
    ' True while ProcessCadData runs for a wall copy.
    Private MojiKesi As Boolean

    ''' <summary>
    ''' Reads the file named on the command line (CMDname) through LoadBuildingFile, which takes
    ''' _pendingFilePath when FileChk is none of its own values.
    ''' </summary>
    Private Sub ファイル読込()
        _pendingFilePath = CMDname
        LoadBuildingFile()
        _pendingFilePath = ""
    End Sub

    ''' <summary>
    ''' Draws every grid line in SinData as a dashed line across the visible board, in the colours
    ''' DrawScaleOverlay uses (column 7: 9 green, 2 red), without the labels.
    ''' </summary>
    Private Sub DrawGridAxisLines()
        Dim ix As Integer
        Dim X1, X2, Y1, Y2, p As Integer
        Dim linePen As System.Drawing.Pen

        If SharedState.SinCount = 0 Then Exit Sub

        X1 = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
        X2 = Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
        Y2 = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)
        Y1 = Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY)

        For ix = 1 To SharedState.SinCount
            If Val(SharedState.SinData(ix, 7)) = 9 Then
                linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0)))
            ElseIf Val(SharedState.SinData(ix, 7)) = 2 Then
                linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
            Else
                linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
            End If
            linePen.DashStyle = Drawing2D.DashStyle.Dash
            linePen.Width = 1
            If Val(SharedState.SinData(ix, 0)) = 1 Then
                p = CInt(Val(SharedState.SinData(ix, 1)))
                _graphics.DrawLine(linePen, p, Y1, p, Y2)
            ElseIf Val(SharedState.SinData(ix, 0)) = 2 Then
                p = CInt(Val(SharedState.SinData(ix, 2)))
                _graphics.DrawLine(linePen, X1, p, X2, p)
            End If
        Next ix
    End Sub

    ''' <summary>
    ''' Marks the bearing walls of the current floor that carry an opening (CadData column 20 = 1):
    ''' a window (column 21 = 1) in light blue, a sweep-out opening (column 21 = 2) in orange,
    ''' drawn as a wide band over the wall line.
    ''' </summary>
    Private Sub DrawLargeOpenings()
        Dim i As Integer
        Dim openingPen As System.Drawing.Pen

        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 8) = SharedState.Kaisu And Val(SharedState.CadData(i, 20)) = 1 Then
                If Val(SharedState.CadData(i, 21)) = 2 Then
                    openingPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 153)))
                Else
                    openingPen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(204, 236, 255)))
                End If
                openingPen.Width = 150
                _graphics.DrawLine(openingPen, CInt(Val(SharedState.CadData(i, 1))), CInt(Val(SharedState.CadData(i, 2))), CInt(Val(SharedState.CadData(i, 3))), CInt(Val(SharedState.CadData(i, 4))))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Draws, under each floor band of the frame view, a dimension line over the span that
    ''' DrawWidthDimensions found (XWidth1-3 for AxisDisplay 1, YWidth1-3 for 2), with its length.
    ''' </summary>
    Private Sub DrawDepthDimensions()
        Dim k As Integer
        Dim w0, w1 As Double
        Dim y As Integer
        Dim s0 As String
        Dim fs As Integer
        Dim sz As SizeF
        Dim linePen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim l_font As System.Drawing.Font
        Dim strFormat As New System.Drawing.StringFormat

        fs = 200
        If SharedState.scaleFactor > 0.04 Then
            fs = Fix(fs * 0.04 / SharedState.scaleFactor)
        End If
        l_font = New System.Drawing.Font(Messages.hqg(), fs, FontStyle.Regular)

        For k = 1 To SharedState.Kaidate + 1
            If SharedState.AxisDisplay = 1 Then
                If k = 1 Then w0 = SharedState.XWidth1(0) : w1 = SharedState.XWidth1(1)
                If k = 2 Then w0 = SharedState.XWidth2(0) : w1 = SharedState.XWidth2(1)
                If k = 3 Then w0 = SharedState.XWidth3(0) : w1 = SharedState.XWidth3(1)
            Else
                If k = 1 Then w0 = SharedState.YWidth1(0) : w1 = SharedState.YWidth1(1)
                If k = 2 Then w0 = SharedState.YWidth2(0) : w1 = SharedState.YWidth2(1)
                If k = 3 Then w0 = SharedState.YWidth3(0) : w1 = SharedState.YWidth3(1)
            End If
            If w0 = w1 Then Continue For
            ' The floor bands start at 400, 6000 and 9000; the line runs 250 below each.
            If k = 1 Then y = 150
            If k = 2 Then y = 5750
            If k = 3 Then y = 8750
            _drawGraphics.DrawLine(linePen, CInt(w0), y, CInt(w1), y)
            _drawGraphics.DrawLine(linePen, CInt(w0), y - 100, CInt(w0), y + 100)
            _drawGraphics.DrawLine(linePen, CInt(w1), y - 100, CInt(w1), y + 100)
            s0 = Format(w1 - w0, "0")
            _drawGraphics.ScaleTransform(1, -1)
            sz = _drawGraphics.MeasureString(s0, l_font, 5000, strFormat)
            _drawGraphics.DrawString(s0, l_font, Brushes.Black, CSng((w0 + w1) / 2 - sz.Width / 2), CSng(-y - sz.Height))
            _drawGraphics.ScaleTransform(1, -1)
        Next k
    End Sub

    ''' <summary>
    ''' Writes the damper sheet of the DXF: the damper name as title, then one line per floor with
    ''' the number of damper points (CadData type 200 and 201 rows) and their strength factors.
    ''' </summary>
    Private Sub WriteDamperSheet()
        Dim i, kai As Integer
        Dim cnt1, cnt2 As Integer
        Dim buff As String

        euw = 250
        WriteHeaderBlock()
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 7600.0)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX - 400)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.oby)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, SharedState.DanperName)
        WriteFooterBlock()
        _baseX = _baseX - 900

        For kai = 1 To SharedState.Kaidate + 1
            cnt1 = 0 : cnt2 = 0
            For i = 1 To SharedState.LineCount
                If SharedState.CadData(i, 8) = kai And SharedState.CadData(i, 0) = 200 Then cnt1 = cnt1 + 1
                If SharedState.CadData(i, 8) = kai And SharedState.CadData(i, 0) = 201 Then cnt2 = cnt2 + 1
            Next i
            If kai = 1 Then buff = Messages.Floor1Caption()
            If kai = 2 Then buff = Messages.Floor2Caption()
            If kai = 3 Then buff = Messages.Floor3Caption()
            If SharedState.DanperUMUchk Then buff = buff & "  " & cnt1 & " x " & Format(SharedState.DanperBairitu, Messages.ieo()) & " / " & Format(SharedState.DanperBairitu1, Messages.ieo())
            If SharedState.Danper2UMUchk Then buff = buff & "  " & cnt2
            WriteHeaderBlock()
            PrintLine(_fileNumber, Messages.obv)
            PrintLine(_fileNumber, _baseValue + 1000)
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, euw)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, buff)
            WriteFooterBlock()
            _baseX = _baseX - 600
        Next kai
    End Sub

End Class
End Namespace
