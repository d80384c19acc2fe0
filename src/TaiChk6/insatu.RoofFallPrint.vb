' Draws one page onto a Graphics surface: a header row, then three sections that each have a
' heading, note lines and a ruled table. Text comes from Messages and SharedState, and each table
' cell's content is chosen by the state of checkboxes, radio buttons and text boxes on
' My.Forms.maincad. Positions are offsets from SharedState.PLeft and SharedState.PTop within a
' table 180 units wide. A single running cursor, _currentY, advances by fixed steps, so each
' element's position depends on every step taken before it. Each table stores its top in _startY
' and a chosen row edge in _bottomOffset, so its outer box and partial column dividers can be
' drawn once its bottom is known. Any runtime error jumps to a handler that draws one large silver
' message and releases the drawing objects.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Starts from SharedState.PTop and overwrites _currentY, _startY, _bottomOffset, _currentText,
    ''' _byteLimit, _lineCount and _lineBuffer, leaving them at the values from the last table
    ''' drawn.
    ''' </summary>
    Private Sub 屋根落下Print(aa As Graphics)
        Dim drawFont As Font
        Dim fontsize As Single
        Dim xxx As Single
        Dim yyy As Single
        Dim brush As SolidBrush
        ' One pen draws every rule; only its Width changes, so each group of lines relies on the
        ' width set just before it.
        Dim P1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim pos() As Single
        ' The brush is used only by the shaded header branch, which recolours it grey before
        ' filling.
        brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontsize = 9
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        ' Default StringFormat, passed only to MeasureString; DrawString calls here take no
        ' format.
        Dim strFormat9 As New StringFormat()
        Dim pt As SizeF
        Dim i As Integer
        ' pos is used from index 1 to 4, so upper bound 4 is needed and slot 0 stays unused.
        ReDim pos(4)
        ' Set after the pen, brush, font and format exist, so the handler can always dispose them;
        ' an error in any later call skips the rest of the page.
        On Error GoTo ErrHandle
        ' Two header styles. When HokokusyoBango is 2, a ruled row holds a title on the left and
        ' two label/value cells; any other value gets a grey bar with a centred title. Both leave
        ' _currentY 10 units below PTop.
        If SharedState.HokokusyoBango = 2 Then
            P1.Width = 0.3 '罫線幅設定
            _currentY = SharedState.PTop
            _startY = _currentY
            aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontsize = 12
            ' Each size change disposes the old Font before creating the new one, so only one font
            ' is alive at a time.
            drawFont.Dispose()
            drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
            _currentText = Messages.khp()
            ' The 5000-unit layout width keeps measurement to a single line, so pt gives the size
            ' used for centring.
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 5 '  X座標
            ' Text is raised by half its measured height from the row midline, 5 units below the
            ' top rule of this 10-unit row.
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            fontsize = 9
            drawFont.Dispose()
            drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
            _currentText = Messages.ªΙ()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            ' The label is centred on x = 116.5, midway between the dividers at 110 and 123. The
            ' value at 125 starts just right of the 123 divider.
            xxx = SharedState.PLeft + 116.5 - pt.Width / 2 '  X座標 
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            ' Entries 454 and 455 of EhimeSyosiki supply the two header values.
            _currentText = SharedState.EhimeSyosiki(454)
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 125 '  X座標
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            _currentText = Messages.ªΚ()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            ' Centred on 151.5, midway between the dividers at 145 and 158. Its value starts at
            ' 160, just past the 158 divider.
            xxx = SharedState.PLeft + 151.5 - pt.Width / 2 '  X座標 
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            _currentText = SharedState.EhimeSyosiki(455)
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 160 '  X座標
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            ' Moves to the header's bottom rule; the dividers below are drawn upward from here, 10
            ' units each.
            _currentY = _currentY + 10
            aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The pen is shared, so its width must be set before each group of lines. The top and
            ' bottom rules are drawn at 0.3 and the cell dividers at 0.1. As on the other pages
            ' with this header, the row has no left edge and its right edge is a thin divider.
            P1.Width = 0.1 '罫線幅設定
            aa.DrawLine(P1, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            aa.DrawLine(P1, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            aa.DrawLine(P1, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            aa.DrawLine(P1, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            aa.DrawLine(P1, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)
        Else
            P1.Width = 0.3 '罫線幅設定
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The grey fill is drawn before the rules, so the rules stay visible on top of the 180
            ' by 10 bar.
            brush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            pos(1) = SharedState.PLeft
            pos(2) = _currentY
            pos(3) = 180
            pos(4) = 10
            '(左X,開始Y,幅X,高Y)
            aa.FillRectangle(brush, pos(1), pos(2), pos(3), pos(4))
            aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontsize = 16
            drawFont.Dispose()
            drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
            _currentText = Messages.khq()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            ' Centred across the full width. For a title 60 units wide, x = PLeft + (180 - 60) / 2
            ' = PLeft + 60.
            xxx = SharedState.PLeft + (180 - pt.Width) / 2 '  X座標
            yyy = _currentY + 5 - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            _currentY = _currentY + 10
            aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' Unlike the other branch, this box has both side edges at full pen width, running
            ' from _startY to the bottom rule.
            aa.DrawLine(P1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(P1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If
        ' A 6-unit gap, then the first section heading. Headings are centred on _currentY itself,
        ' not on a row midline.
        _currentY = _currentY + 6
        fontsize = 10.5
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        _currentText = Messages.khr()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft  '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        fontsize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        ' Only this measurement's height is used. pt keeps a 9-point line height to centre the two
        ' note lines that follow, whose own text is never measured.
        _currentText = Messages.iyv()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        ' Note lines sit 4 and then 5 units apart, indented 5 units from the table edge.
        _currentY = _currentY + 4
        _currentText = Messages.khs()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 5
        _currentText = Messages.kht()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' _startY records the first table's top rule, so its sides and the +15 divider can later
        ' run from here down.
        P1.Width = 0.3 '罫線幅設定
        _currentY = _currentY + 2.5
        _startY = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Each check row is 7 units tall: 3.5 down to the text midline, then 3.5 more to the next
        ' rule.
        _currentY = _currentY + 3.5
        _currentText = Messages.khu()
        xxx = SharedState.PLeft + 20
        ' The label is drawn before the mark is measured, so its vertical centring uses whatever
        ' pt holds. In the first row that is the note-line height; later it is the previous row's
        ' mark.
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' A ticked checkbox prints jzj in the 15-unit first column, otherwise jzk. Both are
        ' centred on x = 7.5, so a mark 3 units wide starts at PLeft + 6.
        If My.Forms.maincad.PrecisionPlaneCheck1.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標 
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' The table's top rule was thick; from here the row separators are thin.
        P1.Width = 0.1 '罫線幅設定
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khv()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionPlaneCheck2.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khw()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionPlaneCheck3.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2  '  X座標 
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khx()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionPlaneCheck4.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khy()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionPlaneCheck5.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        ' _bottomOffset records the top of the last row. It is the only row with a second column,
        ' and the +65 divider starts here.
        _bottomOffset = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khz()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' When ticked, the last row also prints wrapped free text right of +65. When not, only the
        ' jzk mark is drawn and that cell stays empty.
        If My.Forms.maincad.PrecisionPlaneCheck6.Checked = True Then
            _currentText = Messages.jzj()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
            yyy = _currentY - pt.Height / 2  '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            _currentText = My.Forms.maincad.Text精密構面所見.Text
            ' WrapTextToLines is fed through _currentText and _byteLimit, here 66 per line. Its
            ' wrapped lines are read back from _lineBuffer, with their count in _lineCount.
            _byteLimit = 66
            Call WrapTextToLines()
            ' Only two lines fit in the final row, so any further wrapped lines are dropped
            ' instead of drawn below the table.
            If _lineCount > 2 Then
                _lineCount = 2
            End If
            For i = 1 To _lineCount
                xxx = SharedState.PLeft + 67 '  X座標
                ' Lines are 4 units apart from the row midline. A second line is centred 4 units
                ' lower, still above the bottom rule 7.5 units below the midline.
                yyy = _currentY + 4 * (i - 1) - pt.Height / 2 '  Y座標
                aa.DrawString(_lineBuffer(i - 1), drawFont, Brushes.Black, xxx, yyy)
            Next
        Else
            _currentText = Messages.jzk()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
            yyy = _currentY - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        End If
        P1.Width = 0.3 '罫線幅設定
        ' Stepping 7.5 instead of 3.5 makes the final row 11 units tall, whether or not any free
        ' text was drawn.
        _currentY = _currentY + 7.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(P1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        P1.Width = 0.1 '罫線幅設定
        ' The mark-column divider spans the whole table. The +65 divider runs only through the
        ' last row, starting at _bottomOffset.
        aa.DrawLine(P1, SharedState.PLeft + 15, _startY, SharedState.PLeft + 15, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 65, _bottomOffset, SharedState.PLeft + 65, _currentY)
        ' The second section uses the first one's layout with four check rows; its final row also
        ' reuses the khz label.
        _currentY = _currentY + 5
        fontsize = 10.5
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        _currentText = Messages.kia()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft  '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        fontsize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        _currentText = Messages.iyv()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        _currentY = _currentY + 4
        _currentText = Messages.kib()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 5
        _currentText = Messages.kic()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        P1.Width = 0.3 '罫線幅設定
        _currentY = _currentY + 2.5
        _startY = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kid()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' The four rows read CheckPrecisionBeamMaterial1 and PrecisionFramingCheck2 to 4; only
        ' PrecisionFramingCheck4 enables the free text of Text精密横架材所見.
        If My.Forms.maincad.CheckPrecisionBeamMaterial1.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2  '  X座標 
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        P1.Width = 0.1 '罫線幅設定
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.qio()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionFramingCheck2.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2  '  X座標 
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kie()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionFramingCheck3.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 7.5 - pt.Width / 2  '  X座標 
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        ' As in the first table, _bottomOffset marks the top of the final row, where the +65
        ' divider begins.
        _bottomOffset = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.khz()
        xxx = SharedState.PLeft + 20 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.PrecisionFramingCheck4.Checked = True Then
            _currentText = Messages.jzj()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 7.5 - pt.Width / 2 '  X座標
            yyy = _currentY - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
            _currentText = My.Forms.maincad.Text精密横架材所見.Text
            _byteLimit = 66
            Call WrapTextToLines()
            If _lineCount > 2 Then
                _lineCount = 2
            End If
            For i = 1 To _lineCount
                xxx = SharedState.PLeft + 67 '  X座標
                yyy = _currentY + 4 * (i - 1) - pt.Height / 2 '  Y座標
                aa.DrawString(_lineBuffer(i - 1), drawFont, Brushes.Black, xxx, yyy)
            Next
        Else
            _currentText = Messages.jzk()
            pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
            xxx = SharedState.PLeft + 7.5 - pt.Width / 2  '  X座標
            yyy = _currentY - pt.Height / 2 '  Y座標
            aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        End If
        P1.Width = 0.3 '罫線幅設定
        _currentY = _currentY + 7.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(P1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        P1.Width = 0.1 '罫線幅設定
        aa.DrawLine(P1, SharedState.PLeft + 15, _startY, SharedState.PLeft + 15, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 65, _bottomOffset, SharedState.PLeft + 65, _currentY)
        ' The third section has three note lines, stepped 4, 4 and then 5 units, before its table.
        _currentY = _currentY + 6
        fontsize = 10.5
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        _currentText = Messages.kif()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft  '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        fontsize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontsize, System.Drawing.FontStyle.Regular)
        _currentText = Messages.iyv()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        _currentY = _currentY + 4
        ' Vertical centring again uses the height of the measured iyv text, not the height of
        ' these lines.
        _currentText = Messages.kig()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 4
        _currentText = Messages.kih()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 5
        _currentText = Messages.kii()
        xxx = SharedState.PLeft + 5 '  X座標
        yyy = _currentY - pt.Height / 2  '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        P1.Width = 0.3 '罫線幅設定
        _currentY = _currentY + 2.5
        _startY = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kij()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        ' The header row has two titles, centred on x = 60 and x = 150. These are the midpoints of
        ' the 0–120 and 120–180 spans split by the +120 divider drawn at the end.
        xxx = SharedState.PLeft + 60 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kik()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 150 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        P1.Width = 0.1 '罫線幅設定
        _currentY = _currentY + 3.5
        ' Here _bottomOffset marks the bottom of the header row, where the +30 and +60 dividers
        ' start.
        _bottomOffset = _currentY
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        ' The radio state picks isc or jnu, centred on x = 5, as the mark for the first group. The
        ' metal group below reads its own radio button the same way.
        If My.Forms.maincad.Radio屋根落下瓦.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 5 - pt.Width / 2  '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kil()
        xxx = SharedState.PLeft + 10 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kim()
        xxx = SharedState.PLeft + 35 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' Each item row has a mark centred on x = 65, a description at +70 and a second text at
        ' +125.
        If My.Forms.maincad.RoofFallingRidgeTile1CheckBox.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 65 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kin()
        xxx = SharedState.PLeft + 70 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kio()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' Rules inside a group start at +60, leaving the merged group and sub-group label cells to
        ' their left uncut.
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft + 60, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        If My.Forms.maincad.RoofFallingRidgeTile2CheckBox.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 65 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kip()
        xxx = SharedState.PLeft + 70 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kiq()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        ' This rule starts at +30. It closes the two-row sub-group labelled at +35 but leaves the
        ' group cell at 0–30 open.
        aa.DrawLine(P1, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        ' The second sub-group spans three rows and is labelled only on its first row.
        _currentText = Messages.kir()
        xxx = SharedState.PLeft + 35 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        If My.Forms.maincad.RoofFallingFlatTile1CheckBox.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 65 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kis()
        xxx = SharedState.PLeft + 70 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kit()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft + 60, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        If My.Forms.maincad.RoofFallingFlatTile2CheckBox.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 65 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kiu()
        xxx = SharedState.PLeft + 70 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kiv()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft + 60, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        If My.Forms.maincad.RoofFallingFlatTile3CheckBox.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 65 - pt.Width / 2 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kiw()
        xxx = SharedState.PLeft + 70 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kix()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentY = _currentY + 3.5
        ' A full-width rule closes the first group. The +30 and +60 dividers stop here, so the row
        ' after has neither divider.
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 30, _bottomOffset, SharedState.PLeft + 30, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 60, _bottomOffset, SharedState.PLeft + 60, _currentY)
        _currentY = _currentY + 3.5
        ' The single-row metal group shows its radio mark at x = 5 and a description at +10. At
        ' +125 it repeats kit, the same text as the first flat-tile row.
        If My.Forms.maincad.Radio屋根落下金属.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        xxx = SharedState.PLeft + 5 - pt.Width / 2  '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kiy()
        xxx = SharedState.PLeft + 10 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        _currentText = Messages.kit()
        xxx = SharedState.PLeft + 125 '  X座標
        yyy = _currentY - pt.Height / 2 '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Black, xxx, yyy)
        ' Closes the third table with a thick bottom and sides from _startY. A thin +120 divider
        ' then runs through every row, header included.
        P1.Width = 0.3 '罫線幅設定
        _currentY = _currentY + 3.5
        aa.DrawLine(P1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(P1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(P1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        P1.Width = 0.1 '罫線幅設定
        aa.DrawLine(P1, SharedState.PLeft + 120, _startY, SharedState.PLeft + 120, _currentY)

        ' On the normal path, the four drawing objects are disposed and Exit Sub skips the
        ' handler.
        drawFont.Dispose()
        brush.Dispose()
        P1.Dispose()
        strFormat9.Dispose()
        Exit Sub
ErrHandle:
        ' Anything already drawn stays. One large bold silver message from Messages.iqx is drawn
        ' over it, in the font named by Messages.ә.
        fontsize = 72
        drawFont.Dispose()
        drawFont = New Font(Messages.ә(), fontsize, System.Drawing.FontStyle.Bold)
        _currentText = Messages.iqx()
        pt = aa.MeasureString(_currentText, drawFont, 5000, strFormat9)
        ' x is centred on an absolute 105, not offset from PLeft, and y on PTop + 140. For text
        ' 100 units wide, x = 55.
        xxx = 105 - (pt.Width / 2) '  X座標
        yyy = SharedState.PTop + (70 * 2) - (pt.Height / 2) '  Y座標
        aa.DrawString(_currentText, drawFont, Brushes.Silver, xxx, yyy)
        ' Releases the same four objects as the normal path, so both exits dispose them.
        drawFont.Dispose()
        brush.Dispose()
        P1.Dispose()
        strFormat9.Dispose()
    End Sub
End Class
End Namespace
