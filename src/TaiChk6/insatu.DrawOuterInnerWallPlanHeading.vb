' Draws a page's heading band, a right-aligned caption beneath it and a four-row line-style legend
' box onto a Graphics in millimetre units. Layout settings come from SharedState together with the
' form's _sectionIndex, _layoutMode and _leftOffset fields, and the Checkカラー印刷 check box picks
' colour or grey swatches. _currentY works as a downward drawing cursor and _startY remembers the
' top of the current box so its side borders can be drawn once its height is known. The method
' sets _lastState to 7 when it finishes.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Callers must set _sectionIndex (1 to 3 selects the title text), _layoutMode and _leftOffset
    ''' first. The pen, brush and font are disposed and recreated many times, and the last instances
    ''' are disposed at the end.
    ''' </summary>
    Private Sub DrawOuterInnerWallPlanHeading(ByVal g As System.Drawing.Graphics)

        Dim rectValues As Single()
        Dim objA As Object()
        Dim objB As Object()
        Dim fnt As System.Drawing.Font
        Dim i As Integer
        Dim found As Integer

        Dim fontSize As Single
        Dim brush As System.Drawing.SolidBrush

        Dim pen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        objA = New Object(1) {}
        objB = New Object(1) {}

        fontSize = 9
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' Only indices 1 to 4 are read: the x, y, width and height of the grey title band. Index 0
        ' is never used.
        rectValues = New Single(4) {}

        Dim points As System.Drawing.Point()
        Dim x As Single
        Dim y As Single
        Dim sf As New System.Drawing.StringFormat
        Dim textSize As SizeF
        Dim legendX As Object
        Dim legendTop As Object
        Dim p1 As New Point(-3000, -3000)
        Dim p2 As New Point(-1000, -3000)
        Dim p3 As New Point(-2500, -500)


        Dim count As Integer

        Dim pts(2) As System.Drawing.Point

        pts(0) = p1
        pts(1) = p2
        pts(2) = p3
        points = pts

        ' After this line every coordinate is in millimetres, so 180 is the band width in mm and
        ' pen widths such as 0.3 are also in mm.
        g.PageUnit = GraphicsUnit.Millimeter

        ' HokokusyoBango = 2 selects a plain style: top and bottom rules only, with a 12pt title
        ' indented 5mm. Any other value draws a grey-filled, fully boxed band with a centred 16pt
        ' title.
        If SharedState.HokokusyoBango = 2 Then
            pen.Width = 0.3
            'タイトル
            _currentY = SharedState.PTop
            _startY = _currentY

            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            'タイトル
            fontSize = 12
            fnt.Dispose()
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            ' If _sectionIndex is not 1, 2 or 3, _currentText keeps whatever value it held before.
            If _sectionIndex = 1 Then _currentText = Messages.ize
            If _sectionIndex = 2 Then _currentText = Messages.izf
            If _sectionIndex = 3 Then _currentText = Messages.izg

            textSize = g.MeasureString(_currentText, fnt, 5000, sf)
            x = SharedState.PLeft + 5
            ' Centres the text vertically on the 10mm band by taking the band's middle (top + 5)
            ' and subtracting half the measured text height.
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)

            _currentY = _currentY + 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else

            pen.Width = 0.3
            'タイトル
            _currentY = SharedState.PTop
            _startY = _currentY

            brush.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            rectValues(1) = SharedState.PLeft
            rectValues(2) = _currentY
            rectValues(3) = 180
            rectValues(4) = 10
            g.FillRectangle(brush, rectValues(1), rectValues(2), rectValues(3), rectValues(4))
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            'タイトル
            fontSize = 16
            fnt.Dispose()
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.izh
            If _sectionIndex = 2 Then _currentText = Messages.izi
            If _sectionIndex = 3 Then _currentText = Messages.izj

            textSize = g.MeasureString(_currentText, fnt, 5000, sf)
            ' Centres the title horizontally in the 180mm band. For example, a 60mm-wide title
            ' gives x = PLeft + (180 - 60) / 2 = PLeft + 60.
            x = SharedState.PLeft + (180 - textSize.Width) / 2
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)

            _currentY = _currentY + 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' Only this style gets the vertical side borders, drawn from _startY down to the
            ' band's bottom edge.
            g.DrawLine(pen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(pen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If


        ' Scans CadData rows 1 to LineCount for the first row whose column 8 equals the section,
        ' column 0 equals 4 and column 24 equals 1. Val turns non-numeric text into 0. If
        ' LineCount is below 1, found stays 0.
        found = 0
        For i = 1 To SharedState.LineCount
            If Val(SharedState.CadData(i, 8)) = _sectionIndex And Val(SharedState.CadData(i, 0)) = 4 AndAlso Val(SharedState.CadData(i, 24)) = 1 Then
                found = 1
                Exit For
            End If
        Next


        fontSize = 9
        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' The caption sits 3mm below the band, with its right edge aligned at PLeft + 165.
        _currentY = _currentY + 3
        _currentText = Messages.iry()
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = SharedState.PLeft + 165 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        '取付位置値
        fontSize = 9
        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        pen.Width = 0.2

        ' Layout mode 1 puts the legend low on the page (PTop + 195), at x 55 or 17 depending on
        ' DanperUMUchk. Any other mode puts it at x 300, 30mm below the top. An offset of up to 5
        ' shifts it left by that amount; a larger offset gives the same result as 5. For example,
        ' an offset of 3 gives 60 - 3 = 57, and an offset of 8 gives 55.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    legendX = 60 - _leftOffset
                Else
                    legendX = 55
                End If
                legendTop = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    legendX = 22 - _leftOffset
                Else
                    legendX = 17
                End If
                legendTop = SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                legendX = 305 - _leftOffset
            Else
                legendX = 300
            End If
            legendTop = SharedState.PTop + 30
        End If

        '結果１
        fontSize = 9
        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        pen.Width = 0.3
        ' The legend box starts 6mm under legendTop. _startY stores its top edge for the side
        ' borders drawn after the last row.
        _currentY = legendTop + 6
        _startY = _currentY
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        ' Each legend row is 7mm tall: 3.5mm down to the swatch centre line, then 3.5mm down to
        ' the row separator.
        _currentY = _currentY + 3.5

        pen.Dispose()
        ' The swatch is drawn from legendX + 3 to legendX + 17 with a 1mm pen. It is red in colour
        ' print and black otherwise, and its label starts at legendX + 25.
        If Checkカラー印刷.Checked = True Then
            pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
        Else
            pen = New System.Drawing.Pen(System.Drawing.Brushes.Black)
        End If

        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izk
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX + 25
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        pen.Dispose()
        ' Row separators use a thin 0.1mm black pen so they read as lighter than the outer frame.
        pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5

        pen.Dispose()
        If Checkカラー印刷.Checked = True Then
            ' In monochrome, both this row and the next fall back to DimGray, so those two
            ' swatches differ only in colour print.
            pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 192, 0)))
        Else
            pen = New System.Drawing.Pen(System.Drawing.Brushes.DimGray)
        End If


        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izl
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX + 25
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        pen.Dispose()
        pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5

        pen.Dispose()
        If Checkカラー印刷.Checked = True Then
            pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(128, 255, 255)))
        Else
            pen = New System.Drawing.Pen(System.Drawing.Brushes.DimGray)
        End If


        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izm
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX + 25
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        pen.Dispose()
        pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5

        pen.Dispose()
        If Checkカラー印刷.Checked = True Then
            pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(100, 100, 100)))
        Else
            ' The fourth swatch is Silver in monochrome, which sets it apart from the two DimGray
            ' rows above it.
            pen = New System.Drawing.Pen(System.Drawing.Brushes.Silver)
        End If


        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izn
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX + 25
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        ' The last row adds only its lower half-height and no thin separator, because the 0.3mm
        ' outer bottom edge drawn next closes the box.
        _currentY = _currentY + 3.5


        pen.Dispose()
        pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        pen.Width = 0.3
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        g.DrawLine(pen, legendX, _startY, legendX, _currentY)
        g.DrawLine(pen, legendX + 80, _startY, legendX + 80, _currentY)
        pen.Width = 0.1
        ' This thin vertical divider at 20mm separates the swatch column (3 to 17) from the label
        ' column that starts at 25.
        g.DrawLine(pen, legendX + 20, _startY, legendX + 20, _currentY)

        ' Three notes follow below the box, left-aligned at legendX and spaced 3.5mm apart. They
        ' reuse the 9pt font, which is still undisposed at this point.
        _currentY = _currentY + 3.5
        _currentText = Messages.qid
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        _currentY = _currentY + 3.5
        _currentText = Messages.izo
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        _currentY = _currentY + 3.5
        _currentText = Messages.izp
        textSize = g.MeasureString(_currentText, fnt, 5000, sf)
        x = legendX
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
        ' The last pen, the font, the brush and the StringFormat are released here because they
        ' were all created inside this method.
        fnt.Dispose()
        pen.Dispose()
        brush.Dispose()
        sf.Dispose()
        ' Marks this drawing stage as done for other code that reads _lastState.
        _lastState = 7
    End Sub
End Class
End Namespace
