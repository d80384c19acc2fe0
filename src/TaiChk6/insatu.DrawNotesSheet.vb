' Renders one fixed text page onto a Graphics surface in millimetre units: a 10 mm title band at
' the top, then a bordered box of message lines. Placement runs through the form fields _currentY,
' a cursor that only moves downward from SharedState.PTop, and _startY, which marks where the
' current box began so its side edges can be drawn once its height is known.
' SharedState.HokokusyoBango selects one of two title styles, but both leave _currentY exactly 10
' mm below PTop, so the body box sits in the same place either way.
Imports System.Drawing.Text.TextRenderingHint
Imports System.Drawing.Printing
Imports System.Drawing
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the whole sheet from the origin SharedState.PLeft/PTop, always 180 mm wide. At each
    ''' size change the previous Font is disposed before a new one is created, so only one is held
    ''' at a time.
    ''' </summary>
    Private Sub DrawNotesSheet(ByVal g As Graphics)

        Dim penW1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))   '--- (補助線(罫線)用) ---
        ' Used only for the grey title fill; its colour is set in the second branch.
        Dim br1 As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fSize As Single = 9
        Dim fnt As New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)

        Dim pX As Single
        Dim pY As Single
        Dim sf As New StringFormat

        ' Declared with bounds 0 to 4; only indexes 1 to 4 are used, as x, y, width and height.
        Dim rect(4) As Single
        ' From here every coordinate, offset and pen width is in millimetres; without this the 180
        ' width and 0.3 pen would be read in the default unit.
        g.PageUnit = GraphicsUnit.Millimeter

        Dim objSizeF As SizeF
        If SharedState.HokokusyoBango = 2 Then  '追加申請なら

            ' 0.3 is a pen width in millimetres because of the page unit set above.
            penW1.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fSize = 12
            fnt.Dispose()
            fnt = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)
            _currentText = Messages.jce
            objSizeF = g.MeasureString(_currentText, fnt, 5000, sf)  '--- (文字列サイズ測定) ---
            pX = SharedState.PLeft + 5
            ' Centres the text vertically in the 10 mm band: if the measured height is 5 mm, pY =
            ' PTop + 5 - 2.5 = PTop + 2.5.
            pY = _currentY + 5 - objSizeF.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
            ' Advancing 10 mm makes the band height match the vertical centring above.
            _currentY += 10
            g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else

            penW1.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            br1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            rect(1) = SharedState.PLeft
            rect(2) = _currentY
            rect(3) = 180
            rect(4) = 10
            ' The fill is painted before the rules so the lines stay visible on top of the grey.
            g.FillRectangle(br1, rect(1), rect(2), rect(3), rect(4))

            g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fSize = 16
            fnt.Dispose()
            fnt = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)
            _currentText = Messages.inj
            objSizeF = g.MeasureString(_currentText, fnt, 5000, sf)  '--- (文字列サイズ測定) ---
            ' Centres horizontally in the 180 mm width: a 60 mm wide title gives pX = PLeft + 60.
            pX = SharedState.PLeft + (180 - objSizeF.Width) / 2
            pY = _currentY + 5 - objSizeF.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
            _currentY += 10
            g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The side edges can only be drawn now, from _startY down to the bottom rule just
            ' placed.
            g.DrawLine(penW1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(penW1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If


        penW1.Width = 0.3
        ' Leaves a 5 mm gap under the title and resets _startY to the top of the body box.
        _currentY += 5
        _startY = _currentY
        g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        fSize = 10.5
        fnt.Dispose()
        fnt = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)

        _currentText = Messages.iyv
        ' Only the height of this measurement is used; every line below is centred on its
        ' _currentY with this one value, so all lines share the same vertical offset whatever
        ' their own text.
        objSizeF = g.MeasureString(_currentText, fnt, 5000, sf)  '--- (文字列サイズ測定) ---

        _currentText = Messages.jcf
        ' The first line's centre is 6 mm below the box top; later lines step 5 mm, and 9 mm steps
        ' open wider gaps between groups of lines.
        _currentY += 6
        ' Every body line uses the same 16 mm indent from the box's left edge.
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcg
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jch
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jci
        ' A 9 mm step instead of 5 leaves an extra 4 mm of space before this line.
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcj
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jck
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcl
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcm
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcn
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jco
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcp
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcq
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcr
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcs
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jct
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcu
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcv
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcw
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcx
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcy
        _currentY += 9
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jcz
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)
        _currentText = Messages.jda
        _currentY += 5
        pX = SharedState.PLeft + 16
        pY = _currentY - objSizeF.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, pX, pY)

        ' A 6 mm margin under the last line closes the box. The steps add up to 141 mm, so the
        ' bottom rule falls at PTop + 10 + 5 + 141 = PTop + 156; changing any step moves every
        ' later line and the bottom edge.
        _currentY += 6
        penW1.Width = 0.3
        g.DrawLine(penW1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Side edges again run from _startY to the bottom just fixed, completing the frame.
        g.DrawLine(penW1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)  ' 左縦
        g.DrawLine(penW1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        ' Only the objects created in this method are released; Brushes.Black is a shared system
        ' brush and is left alone.
        fnt.Dispose()
        br1.Dispose()
        penW1.Dispose()

    End Sub

End Class
End Namespace
