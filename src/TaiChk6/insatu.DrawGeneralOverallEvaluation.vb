Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one report page onto aa from top to bottom. _currentY is the running vertical position
    ''' and _startY is the top of the box being built. X positions are offsets from
    ''' SharedState.PLeft across a 180-wide table. Scores, check marks and notes are read from
    ''' My.Forms.maincad at the moment of printing.
    ''' </summary>
    Private Sub DrawGeneralOverallEvaluation(ByVal aa As System.Drawing.Graphics)
        ' One pen serves the whole page, and each DrawLine uses whatever Width was set last, so
        ' moving a block can change its line weights. Box outlines use 0.3, inner rules use 0.1,
        ' and the top of the score box uses 0.5.
        Dim lpn As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' br1 starts black, but its colour is replaced with grey before its one fill, in the title
        ' band. Every text on the page is drawn with Brushes.Black, so br1 affects only that band.
        Dim br1 As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' wdth holds the top y handed to each DrawString, worked out as a row centre minus half
        ' the measured text height. x holds the left edge. Sizeh is overwritten by every
        ' MeasureString call, so each size is good only until the next measurement.
        Dim wdth As Single, minScore As Single, l1sky() As Single, iSize As Single, mojif As Font, Sizeh As System.Drawing.SizeF, x As Single, i As Integer
        ' Both header paths dispose and replace this 9-point font before drawing any text. Its
        ' only role is to give the first Dispose a font to release.
        iSize = 9
        mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
        ' The same default StringFormat is passed to every MeasureString call on the page. All
        ' measured widths and heights therefore follow the same layout rules.
        Dim sf As New StringFormat
        ' Only indexes 1 to 4 of l1sky are used.
        ReDim l1sky(4) : minScore = 0
        ' Any run-time error raised after this point jumps to the label no. That label overprints
        ' a large silver notice on top of whatever part of the page was already drawn. The font
        ' and string-format setup above this line runs without that handler.
        On Error GoTo no

        ' Form 2 gets a plain header row with a title and two labelled fields. Every other form
        ' gets a grey title band.
        If SharedState.HokokusyoBango = 2 Then
            ' Form 2's header runs from PTop. The vertical lines closing this header are the five
            ' dividers drawn at the end of this block. None of them is drawn at PLeft itself.
            lpn.Width = 0.3 : _currentY = SharedState.PTop : _startY = _currentY
            ' This is the top rule of the 10-unit header row. It is drawn at width 0.3 and spans
            ' the full 180 of the table.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The form-2 title is drawn at 12 point. The two labelled fields after it go back to 9
            ' point.
            iSize = 12
            mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
            _currentText = Messages.kme
            ' A layout width of 5000 keeps ordinary header text from wrapping, so the size
            ' returned is for a single line.
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' Only the title's measured height is used. It is left-aligned 5 in from PLeft, so its
            ' width has no effect on its position.
            x = SharedState.PLeft + 5
            ' The title is centred in the 10-unit header row: 5 below its top line, minus half the
            ' text height.
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            ' With PTop at 20 and a title 5 high, the title's top lands at 20 + 5 - 2.5 = 22.5,
            ' centring it on y 25.
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The labels and values on the right of the form-2 header share this 9-point face.
            iSize = 9
            mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
            _currentText = Messages.ªΙ
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' 116.5 is the middle of the 110 to 123 cell. The value is left-aligned at 125, 2 past
            ' the divider at 123.
            x = SharedState.PLeft + 116.5 - (Sizeh.Width / 2)
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The first field's value is entry 454 of SharedState.EhimeSyosiki. It is placed by
            ' its left edge, so only its height enters the calculation.
            _currentText = SharedState.EhimeSyosiki(454)
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 125
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            ' A value 4 high drawn in a row whose top is at 20 gets a top of 20 + 5 - 2 = 23.
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.ªΚ
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' 151.5 is the middle of the 145 to 158 cell. The value starts at 160, 2 past the
            ' divider at 158.
            x = SharedState.PLeft + 151.5 - (Sizeh.Width / 2)
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The second field's value is entry 455 of the same array. It is placed the same way
            ' as the first, starting at PLeft + 160.
            _currentText = SharedState.EhimeSyosiki(455)
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 160
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The row's bottom rule sits 10 below its top. The header dividers below are drawn
            ' upward from this y by 10, so they span exactly this row.
            _currentY = _currentY + 10
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The header dividers are drawn at 0.1 after the 0.3 top and bottom rules. The pen
            ' stays at 0.1 until the score box sets it again.
            lpn.Width = 0.1
            ' The dividers at 110, 123, 145, 158 and 180 bound the title area, the two labels and
            ' their values.
            aa.DrawLine(lpn, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)
        Else
            ' The grey-band header also starts at PTop. Here _startY is used straight away for the
            ' band's two side borders.
            lpn.Width = 0.3 : _currentY = SharedState.PTop : _startY = _currentY
            ' The grey band is filled before the border lines are drawn, so the lines stay visible
            ' on top of it.
            br1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' l1sky(1) to l1sky(4) are the x, y, width and height for FillRectangle. They give a
            ' band 180 wide and 10 tall at the top of the page.
            l1sky(1) = SharedState.PLeft : l1sky(2) = _currentY : l1sky(3) = 180 : l1sky(4) = 10
            aa.FillRectangle(br1, l1sky(1), l1sky(2), l1sky(3), l1sky(4))
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The grey-band title uses 16 point, larger than form 2's 12-point title.
            iSize = 16
            mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
            _currentText = Messages.kmf
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' The title is centred in the 180-wide band, so a title 60 wide starts at PLeft + 60.
            x = SharedState.PLeft + ((180 - Sizeh.Width) / 2)
            ' Like every single-line text here, the title's top is the row centre minus half its
            ' height. A title 6 high in a band starting at 20 is drawn from y 22.
            wdth = _currentY + 5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The band's bottom rule sits 10 below its top. It matches the height given to
            ' FillRectangle, so the rule traces the band's lower edge.
            _currentY = _currentY + 10
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The two side borders run from _startY to the bottom rule. Together with the top and
            ' bottom rules they frame the grey band at 0.3.
            aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If

        ' A 5-unit gap comes before the score box. _startY marks the top of the box for the side
        ' borders drawn after it.
        _currentY = _currentY + 5 : _startY = _currentY
        ' The score box is framed at 0.5. Its bottom rule and three verticals are drawn before the
        ' pen width is next changed, so the whole box keeps this weight.
        lpn.Width = 0.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The score row is 8 tall. Moving down 4 reaches its centre, and both the score and the
        ' verdict are centred on that y.
        _currentY = _currentY + 4

        ' The overall score is the lowest of the per-storey X and Y scores, read back from the
        ' main screen's labels with Val. Val takes the leading number of the text and gives 0 for
        ' empty or non-numeric text, so a blank label pulls the overall score down to 0. Example:
        ' Kaidate 1, 1階 X/Y 1.20/0.90 and 2階 X/Y 1.10/0.80 give 0.80.
        If My.Forms.maincad.Check非木造割増1.Checked = False And My.Forms.maincad.Check非木造割増2.Checked = False Then
            ' minScore begins with the 1st-storey X score. Each If below replaces it only when a
            ' later label is smaller. Val returns a Double, and assigning it to minScore stores it
            ' as a Single.
            minScore = Val(My.Forms.maincad.Label評1階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評1階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評1階Y点.Text)
            ' Kaidate 0 stops after the 1st storey and 1 stops after the 2nd. Any other value also
            ' takes the 3rd storey. GoTo L0 skips only the remaining comparisons, not the drawing.
            If SharedState.Kaidate = 0 Then GoTo L0
            ' The 2nd-storey X and Y scores join the minimum only when Kaidate is not 0. Each
            ' label's text goes through Val twice, once in the comparison and once in the
            ' assignment.
            If minScore > Val(My.Forms.maincad.Label評2階X点.Text) Then minScore = Val(My.Forms.maincad.Label評2階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評2階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評2階Y点.Text)
            If SharedState.Kaidate = 1 Then GoTo L0
            ' The 3rd storey is compared only when Kaidate is neither 0 nor 1. With 3階 X/Y
            ' 0.95/1.30 after a running minimum of 1.10, minScore becomes 0.95.
            If minScore > Val(My.Forms.maincad.Label評3階X点.Text) Then minScore = Val(My.Forms.maincad.Label評3階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評3階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評3階Y点.Text)
        ElseIf My.Forms.maincad.Check非木造割増2.Checked = False Then
            ' This branch runs only when Check非木造割増1 is ticked and Check非木造割増2 is not. The 1st
            ' storey is left out and the minimum starts at the 2nd storey.
            minScore = Val(My.Forms.maincad.Label評2階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評2階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評2階Y点.Text)
            ' In this branch only Kaidate 1 stops the comparison early. Any other value, 0
            ' included, goes on to compare the 3rd-storey labels.
            If SharedState.Kaidate = 1 Then GoTo L0
            If minScore > Val(My.Forms.maincad.Label評3階X点.Text) Then minScore = Val(My.Forms.maincad.Label評3階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評3階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評3階Y点.Text)
        ElseIf My.Forms.maincad.Check非木造割増2.Checked = True Then
            ' This branch runs whenever Check非木造割増2 is ticked, whatever Check非木造割増1 shows. Only
            ' the 3rd-storey labels count: with 3階 X/Y 1.30/1.10, minScore is 1.10 whatever the
            ' lower storeys hold.
            minScore = Val(My.Forms.maincad.Label評3階X点.Text)
            If minScore > Val(My.Forms.maincad.Label評3階Y点.Text) Then minScore = Val(My.Forms.maincad.Label評3階Y点.Text)
        End If
' The three branches cover every combination of the two check boxes, so minScore is always read
' from a label before this point. Its starting 0 never reaches the printout.
L0:
        ' The score and the verdict after it share this 14-point bold face. Its family name comes
        ' from Messages rather than SharedState.InsatuFont. mojif is not replaced until the remark
        ' line that follows the score box.
        mojif.Dispose() : mojif = New Font(Messages.ә, 14, FontStyle.Bold)
        ' The format pattern comes from Messages. The verdict below is chosen from the unformatted
        ' minScore, not from this printed text.
        _currentText = Format(minScore, Messages.ieo)
        ' The score is measured in the 14-point bold face, so that face's height sets its vertical
        ' centring.
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The score is centred at 30, the middle of the 0 to 60 cell left of the divider at PLeft
        ' + 60. The row is 8 tall, 4 above and 4 below this centre.
        x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        ' With the row centre at 40 and a score 6 high, the text's top is at 37.
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' Form 3 uses three bands and every other form uses four. Each test is inclusive, so a
        ' score of exactly 1.00 takes the band that starts at 1. Example: 0.85 gives klb on form 3
        ' and klf otherwise, and 1.60 gives kla and kld.
        If SharedState.HokokusyoBango = 3 Then
            ' A minScore of 0, for example from a blank label, falls through to the last band: klc
            ' on form 3.
            If minScore >= 1 Then
                _currentText = Messages.kla
            ElseIf minScore >= 0.7F Then
                _currentText = Messages.klb
            Else
                _currentText = Messages.klc
            End If
        Else
            ' On the other forms 1.49 gets kle and 1.50 gets kld, because each test checks its
            ' lower bound with >=.
            If minScore >= 1.5 Then
                _currentText = Messages.kld
            ElseIf minScore >= 1 Then
                _currentText = Messages.kle
            ElseIf minScore >= 0.7F Then
                _currentText = Messages.klf
            Else
                _currentText = Messages.klg
            End If
        End If

        ' The verdict is measured in the same 14-point bold face as the score. The two stay on the
        ' same baseline style and centre.
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The verdict is centred at 120, the middle of the 60 to 180 cell.
        x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' Moving down 4 from the centre reaches the box's bottom edge, giving the 8-unit score
        ' row.
        _currentY = _currentY + 4
        ' The bottom rule is still drawn at 0.5, because the pen width has not changed since the
        ' top of the box.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The borders are drawn after the bottom line so they span the full 8-unit height. The
        ' divider at 60 separates score from verdict.
        aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        ' The remark row's centre sits 4.5 below the score box. The storey table's top rule comes
        ' 2.5 further down, 7 below the box.
        _currentY = _currentY + 4.5
        iSize = 10.5
        ' The remark line uses 10.5 point, between the 14-point score and the 9-point table text.
        mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
        _currentText = Messages.kmg
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        ' kmg is left-aligned 5 in from PLeft and vertically centred on the remark row.
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' Only 1.5 and 1.25 have a remark of their own. The remark is pushed to the right edge by
        ' subtracting its measured width from PLeft + 180.
        If SharedState.Kouzoutai > 1 Then
            ' Kouzoutai is compared for exact equality with 1.5 and 1.25.
            If SharedState.Kouzoutai = 1.5 Then
                _currentText = Messages.kli
            End If
            If SharedState.Kouzoutai = 1.25 Then
                _currentText = Messages.klj
            End If
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' A remark 30 wide is drawn from PLeft + 150, so it ends at the table's right edge.
            x = SharedState.PLeft + 180 - (Sizeh.Width)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        End If
        ' The size goes back to 9 point for everything that follows.
        iSize = 9
        ' Every table and checklist below is drawn in 9 point, until the section heading that
        ' follows the storey box switches to 10.5.
        mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)

        ' The storey table's outer frame uses 0.3. Its top rule is drawn here, and _startY fixes
        ' where its side borders and dividers will start.
        lpn.Width = 0.3
        _currentY = _currentY + 2.5 : _startY = _currentY
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The header row is 5 tall: 2.5 down to its centre, then 2.5 to its bottom rule.
        _currentY = _currentY + 2.5
        _currentText = Messages.iqj
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The header centres match the columns below: 15 in 0 to 30, 45 in 30 to 60, and 80 in 60
        ' to 100.
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        ' iqj heads the storey column, which runs from 0 to 30.
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.jem
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        ' jem heads the direction column, between the dividers at 30 and 60.
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.jel
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        ' jel heads the score column, between the dividers at 60 and 100.
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' On form 3 each storey's verdict is worked out here from its score. On the other forms it
        ' is copied from the main screen's 判定 labels.
        If SharedState.HokokusyoBango = 3 Then
            ' klk heads the verdict column on form 3. The other forms use kls in the same place.
            _currentText = Messages.klk
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' 140 centres the verdict heading in the 100 to 180 column.
            x = SharedState.PLeft + 140 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' From the header's bottom rule down to the table's last rule, every row line on form
            ' 3 is drawn at 0.1.
            _currentY = _currentY + 2.5 : lpn.Width = 0.1
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Rows run from the top storey down. The 3rd-storey rows print only when Kaidate is
            ' neither 0 nor 1, the 2nd-storey rows whenever Kaidate is not 0, and the 1st-storey
            ' rows always.
            If SharedState.Kaidate = 0 Then

            Else
                ' Kaidate 1 skips only the 3rd-storey rows. Control still reaches the 2nd-storey
                ' rows after this If.
                If SharedState.Kaidate = 1 Then

                Else
                    ' Each storey takes two 5-unit rows, X then Y, so a storey block is 10 tall.
                    ' This step reaches the centre of the 3rd-storey X row.
                    _currentY = _currentY + 2.5
                    _currentText = Messages.hqc
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
                    ' The storey name is drawn 2.5 below this row's centre, which is the line
                    ' between its X row and the Y row 5 units lower, so one name labels both rows.
                    wdth = _currentY + 2.5 - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    _currentText = Messages.jmv
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    ' jmv, centred at 45, marks the X row. jmu marks the Y row beneath it.
                    x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' The score is printed exactly as the label shows it, with no reformatting.
                    ' The same string is passed through Val just below to choose the verdict.
                    _currentText = My.Forms.maincad.Label評3階X点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' These are the same inclusive bands as the form-3 overall verdict, applied to
                    ' this storey's label text through Val, so blank text gets klc.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.kla
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.klb
                    Else
                        _currentText = Messages.klc
                    End If
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    ' The verdict is left-aligned 10 past the divider at PLeft + 100 rather than
                    ' centred.
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    ' All verdicts start at the same x, so their left edges line up down the
                    ' column whatever their widths.
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    lpn.Width = 0.1
                    ' This step reaches the X row's bottom, 5 below the block's top. The Y row
                    ' below shares the storey-name cell.
                    _currentY = _currentY + 2.5
                    ' This thin line starts at PLeft + 30 so the storey-name cell stays whole
                    ' across its X and Y rows. The full-width line comes after the Y row.
                    aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

                    ' This step reaches the centre of the 3rd-storey Y row. Its score, verdict and
                    ' jmu label are placed exactly as in the X row.
                    _currentY = _currentY + 2.5
                    _currentText = Messages.jmu
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' The Y score comes from its own label, Label評3階Y点, and is judged on its own.
                    ' The X and Y verdicts of one storey can therefore differ.
                    _currentText = My.Forms.maincad.Label評3階Y点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' These are the same three bands as the X row, applied to the Y label's text.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.kla
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.klb
                    Else
                        _currentText = Messages.klc
                    End If
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110

                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' The Y row's bottom closes the 3rd-storey block. That line spans the full
                    ' 180, including the storey-name cell.
                    _currentY = _currentY + 2.5
                    aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                End If

                ' The 2nd-storey block is reached whenever Kaidate is not 0. It is laid out the
                ' same way as the 3rd-storey block above.
                _currentY = _currentY + 2.5
                _currentText = Messages.hqa
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
                ' hqa is drawn 2.5 below the X row's centre, which puts it on the line between the
                ' X and Y rows.
                wdth = _currentY + 2.5 - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                _currentText = Messages.jmv
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                ' With Check非木造割増2 ticked, the 2nd storey prints jfo and kll in place of its score
                ' and verdict.
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    ' The 2nd-storey X score is printed as the label shows it. The next If turns
                    ' the same text into a verdict through Val.
                    _currentText = My.Forms.maincad.Label評2階X点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' A 2nd-storey X label of 1.00 gives kla. A label of 0.70 gives klb.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.kla
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.klb
                    Else
                        _currentText = Messages.klc
                    End If
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                Else
                    ' jfo fills the score cell at the same centre, 80, that a real score would
                    ' use.
                    _currentText = Messages.jfo
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' kll sits where a verdict would be, left-aligned at PLeft + 110.
                    _currentText = Messages.kll
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                End If

                ' The width is set to 0.1 again here. The partial line under the X row is drawn
                ' thin whichever storey rows came before.
                lpn.Width = 0.1
                _currentY = _currentY + 2.5
                ' This partial line runs from 30 to 180 and keeps the hqa cell whole, like the
                ' 3rd-storey block's.
                aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

                _currentY = _currentY + 2.5
                _currentText = Messages.jmu
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                ' The Y row follows the same check-box test as the X row, so both rows of the 2nd
                ' storey switch to jfo and kll together.
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    _currentText = My.Forms.maincad.Label評2階Y点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' These are the same inclusive bands, applied to the 2nd-storey Y label's
                    ' text.
                    If Val(_currentText) >= 1 Then
                        _currentText = Messages.kla
                    ElseIf Val(_currentText) >= 0.7 Then
                        _currentText = Messages.klb
                    Else
                        _currentText = Messages.klc
                    End If
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110

                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                Else
                    ' The Y row gets the same jfo and kll pair as the X row when Check非木造割増2 is
                    ' ticked.
                    _currentText = Messages.jfo
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    _currentText = Messages.kll
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                End If

                ' The full-width line closes the 2nd-storey block. The 1st-storey block then
                ' starts directly below it.
                _currentY = _currentY + 2.5
                aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            End If

            ' The 1st-storey block prints for every Kaidate value. It is always the last block in
            ' the table.
            _currentY = _currentY + 2.5
            _currentText = Messages.hpy

            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
            ' hpy is centred between the two 1st-storey rows, on the line that divides them.
            wdth = _currentY + 2.5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.jmv
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            ' Check非木造割増1 replaces the 1st-storey score and verdict the same way, in step with its
            ' exclusion from the overall minimum.
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                ' The 1st-storey X score is printed from Label評1階X点. The If just below turns it
                ' into a verdict.
                _currentText = My.Forms.maincad.Label評1階X点.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                ' These bands are the same ones used for the upper storeys: 1 and above, 0.7 and
                ' above, and the rest.
                If Val(_currentText) >= 1 Then
                    _currentText = Messages.kla
                ElseIf Val(_currentText) >= 0.7 Then
                    _currentText = Messages.klb
                Else
                    _currentText = Messages.klc
                End If
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            Else
                ' This replacement follows Check非木造割増1, not Check非木造割増2, so the 1st and 2nd
                ' storeys can be replaced independently.
                _currentText = Messages.jfo
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                _currentText = Messages.kll
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            End If

            lpn.Width = 0.1
            _currentY = _currentY + 2.5
            ' This partial line separates the 1st-storey X and Y rows and stops at 30, like the
            ' blocks above.
            aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 2.5
            _currentText = Messages.jmu
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            ' The Y row follows the same check-box test as the X row.
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = My.Forms.maincad.Label評1階Y点.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                ' These are the same inclusive bands, applied to the 1st-storey Y label's text.
                If Val(_currentText) >= 1 Then
                    _currentText = Messages.kla
                ElseIf Val(_currentText) >= 0.7 Then
                    _currentText = Messages.klb
                Else
                    _currentText = Messages.klc
                End If
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110

                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            Else
                ' jfo and kll fill the Y row's score and verdict cells when the box is ticked.
                _currentText = Messages.jfo
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                _currentText = Messages.kll
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            End If

            ' The table's final rule is drawn at 0.3 because it is also the outer frame's bottom
            ' edge.
            lpn.Width = 0.3
            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The side borders and column dividers are drawn only now, from _startY down to the
            ' final bottom line, because the box height depends on how many storey rows were
            ' printed. Dividers at 30, 60 and 100 bound the storey, direction, score and verdict
            ' columns.
            aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

            lpn.Width = 0.1
            ' The inner dividers at 30, 60 and 100 are drawn at 0.1, between the 0.3 side borders.
            aa.DrawLine(lpn, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)

            aa.DrawLine(lpn, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 100, _startY, SharedState.PLeft + 100, _currentY)

            lpn.Width = 0.3
            ' A 2-unit gap separates the storey table from the legend box, which takes its own
            ' _startY.
            _currentY = _currentY + 2 : _startY = _currentY
            ' The legend's top rule is drawn at 0.3. It starts a new box, so the storey table's
            ' dividers do not reach into it.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The legend header row is 5 tall, like the storey table's header.
            _currentY = _currentY + 2.5
            _currentText = Messages.jel
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' Legend texts are centred at 30 (0 to 60) and 120 (60 to 180), on either side of the
            ' divider drawn at PLeft + 60.
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.klk
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            lpn.Width = 0.1
            ' The line under the legend header is thin. The legend rows below it are separated by
            ' 0.3 lines.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The form-3 legend prints its own strings kln, klp and klr, not the kla, klb and klc
            ' that the form-3 bands pick.
            _currentY = _currentY + 2.5
            ' klm is the left-hand text of the first legend row, centred at 30.
            _currentText = Messages.klm
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            _currentText = Messages.kln
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The width goes back to 0.3 here and is not lowered again until the legend's closing
            ' dividers. Both lines between the three legend rows are therefore drawn at 0.3.
            lpn.Width = 0.3
            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.5
            ' klo's row pairs it with klp. The same klo string also appears in the other forms'
            ' legend, paired with klf.
            _currentText = Messages.klo
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            _currentText = Messages.klp
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 2.5
            ' klq pairs with klr here, and with klg in the other forms' legend.
            _currentText = Messages.klq
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.klr
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            lpn.Width = 0.3
            _currentY = _currentY + 2.5
            ' The legend's bottom rule closes a box 20 tall: a 5-unit header and three 5-unit
            ' rows.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

            lpn.Width = 0.1
            ' A single 0.1 divider at 60 splits the legend into its two columns. Only the box's
            ' outer edges are drawn at 0.3.
            aa.DrawLine(lpn, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        Else
            ' Forms other than 3 head the verdict column with kls instead of klk.
            _currentText = Messages.kls
            ' kls is centred at 140, the middle of the 100 to 180 verdict column, as klk is on
            ' form 3.
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 140 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            lpn.Width = 0.1
            _currentY = _currentY + 2.5
            ' From here to the table's bottom rule, every line in this path is drawn at 0.1.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' Kaidate 0 prints no 3rd- or 2nd-storey rows. Control goes straight to the 1st-storey
            ' block.
            If SharedState.Kaidate = 0 Then
            Else
                ' Kaidate 1 skips only the 3rd-storey block. The 2nd-storey block still follows.
                If SharedState.Kaidate = 1 Then

                Else
                    ' This step reaches the centre of the 3rd-storey X row. The storey block is 10
                    ' tall, as on form 3.
                    _currentY = _currentY + 2.5
                    _currentText = Messages.hqc
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
                    wdth = _currentY + 2.5 - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    _currentText = Messages.jmv
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' Only the score label's text is printed here. Unlike form 3, no Val call is
                    ' made on it.
                    _currentText = My.Forms.maincad.Label評3階X点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' The verdict is copied as the main screen shows it, not recomputed from the
                    ' score.
                    _currentText = My.Forms.maincad.Label評3階X判定.Text
                    ' Label評3階X判定 is printed left-aligned at 110, the same x form 3 uses for its
                    ' computed verdicts.
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    _currentY = _currentY + 2.5
                    ' The partial line from 30 to 180 splits the 3rd-storey block into its X and Y
                    ' rows.
                    aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

                    _currentY = _currentY + 2.5
                    _currentText = Messages.jmu
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    ' The 3rd-storey rows have no check-box replacement on either form, so
                    ' Label評3階Y点 is always printed when these rows appear.
                    _currentText = My.Forms.maincad.Label評3階Y点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                    ' The Y verdict is likewise copied from its own label, Label評3階Y判定.
                    _currentText = My.Forms.maincad.Label評3階Y判定.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 110
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                    _currentY = _currentY + 2.5
                    ' The full-width rule closes the 3rd-storey block.
                    aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                End If

                ' The 2nd-storey block prints whenever Kaidate is not 0.
                _currentY = _currentY + 2.5
                _currentText = Messages.hqa
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
                wdth = _currentY + 2.5 - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                _currentText = Messages.jmv
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                ' On these forms only the score cell is replaced by jfo. The verdict cell that
                ' follows still prints the main screen's label whichever way the box is set.
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    ' With Check非木造割増2 unticked, the score label's text is printed unchanged.
                    _currentText = My.Forms.maincad.Label評2階X点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                Else
                    _currentText = Messages.jfo
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                End If
                ' Label評2階X判定 is drawn after the If, so it prints in either case.
                _currentText = My.Forms.maincad.Label評2階X判定.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                _currentY = _currentY + 2.5
                ' The partial line stops at 30, so hqa's cell stays whole across the two rows.
                aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

                _currentY = _currentY + 2.5
                _currentText = Messages.jmu
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                If My.Forms.maincad.Check非木造割増2.Checked = False Then
                    ' The Y score follows the same check-box test as the X score.
                    _currentText = My.Forms.maincad.Label評2階Y点.Text
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                Else
                    _currentText = Messages.jfo
                    Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                    x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                    wdth = _currentY - (Sizeh.Height / 2)
                    aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
                End If
                ' The Y verdict label is likewise drawn after the If, whatever the check box
                ' shows.
                _currentText = My.Forms.maincad.Label評2階Y判定.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 110
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

                _currentY = _currentY + 2.5
                ' The full-width rule closes the 2nd-storey block.
                aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            End If

            ' The 1st-storey block always prints and is always last.
            _currentY = _currentY + 2.5
            _currentText = Messages.hpy

            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
            wdth = _currentY + 2.5 - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.jmv
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' Check非木造割増1 controls only the score cell here. The verdict label after this If is
            ' printed in either case.
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = My.Forms.maincad.Label評1階X点.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            Else
                _currentText = Messages.jfo
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            End If
            ' Label評1階X判定 is copied as the main screen shows it.
            _currentText = My.Forms.maincad.Label評1階X判定.Text
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 110
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            ' The partial line separates the 1st-storey X and Y rows.
            aa.DrawLine(lpn, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 2.5
            _currentText = Messages.jmu
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 45 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            ' The Y score follows the same check-box test as the X score.
            If My.Forms.maincad.Check非木造割増1.Checked = False Then
                _currentText = My.Forms.maincad.Label評1階Y点.Text
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            Else
                _currentText = Messages.jfo
                Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
                x = SharedState.PLeft + 80 - (Sizeh.Width / 2)
                wdth = _currentY - (Sizeh.Height / 2)
                aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            End If
            ' Label評1階Y判定 is drawn whatever the check box shows.
            _currentText = My.Forms.maincad.Label評1階Y判定.Text
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 110
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            lpn.Width = 0.3
            _currentY = _currentY + 2.5
            ' The bottom rule is drawn at 0.3. The frame's height follows the same rule as on form
            ' 3: 15, 25 or 35 depending on Kaidate.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

            lpn.Width = 0.1
            ' The three inner dividers at 30, 60 and 100 are drawn thin. They span from the
            ' table's top rule to its bottom rule.
            aa.DrawLine(lpn, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)

            aa.DrawLine(lpn, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 100, _startY, SharedState.PLeft + 100, _currentY)

            lpn.Width = 0.3
            _currentY = _currentY + 2 : _startY = _currentY
            ' A 2-unit gap separates the table from this legend box, which gets its own _startY.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.5
            _currentText = Messages.jel
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.kls
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            lpn.Width = 0.1
            ' The line under the legend header is thin. Unlike the form-3 legend, every row
            ' separator below is also thin, until the closing rule.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The right-hand texts kld, kle, klf and klg are the same strings the overall verdict
            ' picks at 1.5, 1.0 and 0.7. A change to those bands needs the left-hand texts of this
            ' legend changed with it.
            _currentY = _currentY + 2.5
            ' klt is the left-hand text of the first legend row, paired with kld on the right.
            _currentText = Messages.klt
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            _currentText = Messages.kld
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            lpn.Width = 0.1
            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.5
            ' klu pairs with kle in the second legend row.
            _currentText = Messages.klu
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
            _currentText = Messages.kle
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 2.5
            ' klo pairs with klf in this row.
            _currentText = Messages.klo
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.klf
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentY = _currentY + 2.5
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + 2.5
            ' klq pairs with klg in the last row.
            _currentText = Messages.klq
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 30 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            _currentText = Messages.klg
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 120 - (Sizeh.Width / 2)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

            lpn.Width = 0.3
            _currentY = _currentY + 2.5
            ' The bottom rule closes a legend 25 tall: a 5-unit header and four 5-unit rows.
            aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

            lpn.Width = 0.1
            ' One thin divider at 60 separates the two legend columns.
            aa.DrawLine(lpn, SharedState.PLeft + 60, _startY, SharedState.PLeft + 60, _currentY)
        End If

        iSize = 10.5
        ' The section heading kmh uses 10.5 point, like kmg above the storey table.
        mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
        ' The heading's centre is 4.5 below the bottom of whichever legend was drawn. Its position
        ' therefore depends on the HokokusyoBango branch taken.
        _currentY = _currentY + 4.5
        _currentText = Messages.kmh
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        iSize = 9
        ' The three checklist boxes and the classification box below all use 9 point.
        mojif.Dispose() : mojif = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)

        lpn.Width = 0.3
        _currentY = _currentY + 2.5 : _startY = _currentY
        ' The ground checklist's top rule is drawn at 0.3. _startY records it for the box's sides
        ' and dividers.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' kmi, the first heading of the ground box, is left-aligned at 5 rather than centred.
        _currentText = Messages.kmi
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmj
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The header centres are 67.5 in 40 to 95, 102.5 in 95 to 110, and 145 in 110 to 180. The
        ' first heading is left-aligned at 5.
        x = SharedState.PLeft + 67.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kml
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 145 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5 : lpn.Width = 0.1
        ' The header rule is thin. Row separators in this box stay at 0.1 until its bottom rule.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' kkk's row is the first of six in the ground box. Its mark depends on Radio地盤良い.
        _currentText = Messages.kkk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' isc is printed as the mark for any ticked option. Each row reads its own radio button.
        If My.Forms.maincad.Radio地盤良い.Checked Then
            _currentText = Messages.isc
        Else
            ' An unchosen option still goes through the same measure and draw, with nothing
            ' visible printed.
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The check mark is centred at 102.5, the middle of the 95 to 110 cell.
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' The main screen's ground notes go in the 110 to 180 column. _currentText and _byteLimit
        ' are set before WrapTextToLines, and _lineCount and _lineBuffer are read after it, so
        ' these statements must keep this order.
        _currentText = My.Forms.maincad.Text地盤注意事項.Text
        ' All three note columns are wrapped with the same _byteLimit of 40.
        _byteLimit = 40
        WrapTextToLines()
        ' At most 6 lines are printed whatever the length of the note, and anything past them is
        ' not shown. The 6th line's centre lands 17.5 below the first, inside the six rows of this
        ' section.
        If _lineCount > 6 Then _lineCount = 6
        ' _lineBuffer is read from index 0, hence i - 1. A _lineCount of 0 skips the loop.
        For i = 1 To _lineCount
            ' The notes start at PLeft + 112, 2 past the divider at 110.
            x = SharedState.PLeft + 112
            ' Lines step down by 3.5 from the current row's centre, so the 3rd line is 7 below the
            ' 1st. Sizeh here is still the size measured for the check mark or empty string just
            ' before, so changing that measurement moves the notes.
            wdth = _currentY + (3.5 * (i - 1)) - (Sizeh.Height / 2)
            aa.DrawString(_lineBuffer(i - 1), mojif, Brushes.Black, x, wdth)
        Next i

        lpn.Width = 0.1
        _currentY = _currentY + 2.5
        ' Separators in these checklists stop at PLeft + 110. This keeps the notes column one open
        ' cell that the wrapped lines can run down through.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kkn's row reads GroundQualityGoodRadio for its mark.
        _currentText = Messages.kkn
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' Each row tests only its own control. The marks are printed independently, so any number
        ' of rows can show isc.
        If My.Forms.maincad.GroundQualityGoodRadio.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        ' This separator runs from 0 to 110, because the next row starts a new group.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kjx's row reads Radio地盤普通 for its mark.
        _currentText = Messages.kjx
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.Radio地盤普通.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)
        _currentY = _currentY + 2.5
        ' kjz starts a group whose first sub-item is kmm, on the same row at PLeft + 43.
        _currentText = Messages.kjz
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmm
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' Sub-items start 3 past the divider at PLeft + 40.
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' GroundBadRadio1 controls the mark on kmm's row.
        If My.Forms.maincad.GroundBadRadio1.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        ' Lines between sub-items of one group start at PLeft + 40, so the group label cell on the
        ' left stays whole.
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmn starts a second group. The group's label takes two lines, with iip below it.
        _currentText = Messages.kmn
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.iip
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        ' iip is a second line under kmn, 3.5 lower, inside the same group cell.
        wdth = _currentY + (3.5) - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' kmo is this group's first sub-item and shares the row with kmn.
        _currentText = Messages.kmo
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' GroundBadRadio2 controls the mark on kmo's row.
        If My.Forms.maincad.GroundBadRadio2.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        ' The separator starts at 40, so kmn and iip stay in one group cell.
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' ªЬ is the group's second sub-item. Its mark follows GroundBadRadio3.
        _currentText = Messages.ªЬ
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.GroundBadRadio3.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' The ground box's bottom rule is drawn at 0.3. The box is 35 tall: a 5-unit header and
        ' six 5-unit rows.
        lpn.Width = 0.3
        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The two side borders run from the box's top rule to this bottom rule, at 0.3.
        aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        lpn.Width = 0.1
        ' The dividers at 40, 95 and 110 bound the group, sub-item, mark and notes columns. They
        ' are drawn once the section's bottom is known.
        aa.DrawLine(lpn, SharedState.PLeft + 40, _startY, SharedState.PLeft + 40, _currentY)

        aa.DrawLine(lpn, SharedState.PLeft + 95, _startY, SharedState.PLeft + 95, _currentY)
        ' The divider at 110 also marks the left edge of the notes column, where the wrapped lines
        ' start 2 to its right.
        aa.DrawLine(lpn, SharedState.PLeft + 110, _startY, SharedState.PLeft + 110, _currentY)

        lpn.Width = 0.3
        _currentY = _currentY + 2 : _startY = _currentY
        ' The terrain box starts 2 below the ground box and takes its own _startY.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' kmp heads the terrain box. The kmj, kmk and kml headings are repeated in the same three
        ' columns as in the ground box.
        _currentText = Messages.kmp
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmj
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 67.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kml
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 145 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5 : lpn.Width = 0.1
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' kmq's row reads Radio地形平坦 for its mark and also carries the first of the terrain notes.
        _currentText = Messages.kmq
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.Radio地形平坦.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' The terrain notes are wrapped through the same shared fields as the ground notes. This
        ' call overwrites _lineBuffer and _lineCount.
        _currentText = My.Forms.maincad.Text地形注意事項.Text
        _byteLimit = 40
        WrapTextToLines()
        ' Terrain notes are capped at 5 lines. The section has 4 rows of 5 units, and the 5th
        ' line's centre sits 14 below the first, still inside them.
        If _lineCount > 5 Then _lineCount = 5
        ' Each terrain note line starts at PLeft + 112 and steps 3.5 further down, starting from
        ' kmq's row centre.
        For i = 1 To _lineCount
            x = SharedState.PLeft + 112
            wdth = _currentY + (3.5 * (i - 1)) - (Sizeh.Height / 2)
            aa.DrawString(_lineBuffer(i - 1), mojif, Brushes.Black, x, wdth)
        Next i

        lpn.Width = 0.1
        _currentY = _currentY + 2.5
        ' This separator runs from 0 to 110, because the next row starts a new group.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmr starts a group whose first sub-item, kms, shares its row at PLeft + 43.
        _currentText = Messages.kmr
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kms
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' TerrainCutRadio1 controls the mark on kms's row.
        If My.Forms.maincad.TerrainCutRadio1.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmt is the group's second sub-item. Its mark follows TerrainCutRadio2.
        _currentText = Messages.kmt
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.TerrainCutRadio2.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' ªЬ is printed again here, as the terrain group's third sub-item. Its mark follows
        ' TerrainCutRadio3.
        _currentText = Messages.ªЬ
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.TerrainCutRadio3.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        lpn.Width = 0.3
        ' The terrain box is 25 tall: a 5-unit header and four 5-unit rows.
        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        lpn.Width = 0.1
        ' The terrain box gets the same column dividers at 40, 95 and 110 as the ground box.
        aa.DrawLine(lpn, SharedState.PLeft + 40, _startY, SharedState.PLeft + 40, _currentY)

        aa.DrawLine(lpn, SharedState.PLeft + 95, _startY, SharedState.PLeft + 95, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 110, _startY, SharedState.PLeft + 110, _currentY)

        lpn.Width = 0.3
        _currentY = _currentY + 2 : _startY = _currentY
        ' The foundation box starts 2 below the terrain box and takes its own _startY.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' jwk heads the foundation box, above the same three column headings as the previous
        ' boxes.
        _currentText = Messages.jwk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmj
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 67.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kml
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 145 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5 : lpn.Width = 0.1
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' kmu starts a group whose first sub-item is kmv. The foundation notes also begin on this
        ' row.
        _currentText = Messages.kmu
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmv
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' FoundationRebarRadio1 controls the mark on kmv's row.
        If My.Forms.maincad.FoundationRebarRadio1.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' The foundation notes overwrite the shared line buffer once more. Only the terrain notes
        ' have already been drawn from it.
        _currentText = My.Forms.maincad.Text基礎注意事項.Text
        _byteLimit = 40
        WrapTextToLines()
        ' Foundation notes are capped at 10 lines. The 10th line falls 31.5 below the first,
        ' within the 8 rows of this section.
        If _lineCount > 10 Then _lineCount = 10
        ' The foundation notes step down by 3.5 per line from kmv's row centre.
        For i = 1 To _lineCount
            x = SharedState.PLeft + 112
            wdth = _currentY + (3.5 * (i - 1)) - (Sizeh.Height / 2)
            aa.DrawString(_lineBuffer(i - 1), mojif, Brushes.Black, x, wdth)
        Next i

        lpn.Width = 0.1
        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmw is the kmu group's second sub-item. Its mark follows FoundationRebarRadio2.
        _currentText = Messages.kmw
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.FoundationRebarRadio2.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        ' This separator runs from 0 to 110 and ends the kmu group.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmx starts a three-row group. Its first sub-item, kmy, reads FoundationPlainRadio1.
        _currentText = Messages.kmx
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kmy
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.FoundationPlainRadio1.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmz is the kmx group's second sub-item. Its mark follows FoundationUnreinforcedRadio3.
        _currentText = Messages.kmz
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.FoundationUnreinforcedRadio3.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kmw is printed again as the kmx group's third sub-item. Here its mark follows
        ' FoundationPlainRadio2.
        _currentText = Messages.kmw
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.FoundationPlainRadio2.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' kna starts a two-row group. Its first sub-item, knb, reads FoundationCobbleRadio1.
        _currentText = Messages.kna
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.knb
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        If My.Forms.maincad.FoundationCobbleRadio1.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft + 40, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' knc is the kna group's second sub-item. Its mark follows FoundationCobbleRadio2.
        _currentText = Messages.knc
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 43
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.FoundationCobbleRadio2.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 110, _currentY)

        _currentY = _currentY + 2.5
        ' knd stands alone, with no sub-item text. Its mark follows Radio基礎その他.
        _currentText = Messages.knd
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 5
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        If My.Forms.maincad.Radio基礎その他.Checked Then
            _currentText = Messages.isc
        Else
            _currentText = ""
        End If

        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 102.5 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        lpn.Width = 0.3
        ' The foundation box is 45 tall: a 5-unit header and eight 5-unit rows.
        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        lpn.Width = 0.1
        aa.DrawLine(lpn, SharedState.PLeft + 40, _startY, SharedState.PLeft + 40, _currentY)

        aa.DrawLine(lpn, SharedState.PLeft + 95, _startY, SharedState.PLeft + 95, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 110, _startY, SharedState.PLeft + 110, _currentY)

        ' The classification box starts 2 below the foundation box. Its top rule is drawn at 0.3.
        _currentY = _currentY + 2
        lpn.Width = 0.3
        _startY = _currentY
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' The three headings are centred at 15, 90 and 165. These are the middles of the 0 to 30,
        ' 30 to 150 and 150 to 180 columns.
        _currentText = Messages.kkg
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kkh
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 90 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        _currentText = Messages.kki
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 165 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        lpn.Width = 0.1
        ' The header's bottom rule is thin. Every line inside this box stays at 0.1 until its
        ' bottom rule.
        _currentY = _currentY + 2.5
        ' _bottomOffset keeps the y of the line under the classification header. Nothing in this
        ' method reads it back.
        _bottomOffset = _currentY
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        ' Description texts are left-aligned at 33, 3 past the divider at 30.
        _currentText = Messages.ªЋ
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' kkj is the first class cell's text, centred in the 150 to 180 column.
        _currentText = Messages.kkj
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 165 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' SharedState.JibanSyurui picks which class row gets the mark: 0, 1 or 2. Any other value
        ' marks none.
        If SharedState.JibanSyurui = 0 Then
            _currentText = Messages.isc
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            ' The mark is right-aligned to PLeft + 156. That places it just inside the 150 to 180
            ' column and left of the class text centred at 165.
            x = SharedState.PLeft + 156 - (Sizeh.Width)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        End If
        ' The class cells on the right are closed by their own short lines at _currentY + 2. These
        ' are independent of the left-hand rows, which use 3.5 spacing for multi-line entries.
        aa.DrawLine(lpn, SharedState.PLeft + 150, _currentY + 2, SharedState.PLeft + 180, _currentY + 2)

        ' Lines inside one description step down by 3.5, tighter than the usual 5-unit rows. kkl,
        ' ªЎ and kkm form one entry under the kkk label.
        _currentY = _currentY + 3.5
        _currentText = Messages.kkk
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.kkl
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 3.5
        _currentText = Messages.ªЎ
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkm
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        ' After the last line of an entry, 2.5 more reaches the separator, and another 2.5 reaches
        ' the next entry's first line.
        _currentY = _currentY + 2.5
        ' Left-hand separators stop at PLeft + 150, leaving the class column to its own lines.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)

        _currentY = _currentY + 2.5
        ' kkn's entry has a single description line, kko.
        _currentText = Messages.kkn
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.kko
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)

        _currentY = _currentY + 2.5
        ' kkp opens the entry that shares its row with the second class cell, kkq.
        _currentText = Messages.kkp
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.kkq
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 165 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' JibanSyurui 1 puts the mark in the second class cell, on the same row as kkq.
        If SharedState.JibanSyurui = 1 Then
            _currentText = Messages.isc
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 156 - (Sizeh.Width)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        End If

        _currentY = _currentY + 3.5
        ' kjx labels an entry of three description lines: kkr, kks and kkt.
        _currentText = Messages.kjx
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.kkr
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 3.5
        _currentText = Messages.kks
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkt
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 2.5
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)

        _currentY = _currentY + 2.5
        _currentText = Messages.kku
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        aa.DrawLine(lpn, SharedState.PLeft + 150, _currentY + 2, SharedState.PLeft + 180, _currentY + 2)

        _currentY = _currentY + 3.5
        ' kjz labels the last entry, whose description lines are kkv and kkx.
        _currentText = Messages.kjz
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 15 - (Sizeh.Width / 2)
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentText = Messages.kkv
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkw
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 165 - (Sizeh.Width / 2)
        ' This text is raised 2 above the row centre, while the mark below stays on the centre.
        wdth = _currentY - 2 - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        ' JibanSyurui 2 marks the third class cell, on the row of the last description line.
        If SharedState.JibanSyurui = 2 Then
            _currentText = Messages.isc
            Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
            x = SharedState.PLeft + 156 - (Sizeh.Width)
            wdth = _currentY - (Sizeh.Height / 2)
            aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)
        End If

        ' kkx is drawn on the same row as kkw and the mark, as the second line of kjz's entry.
        _currentText = Messages.kkx
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        x = SharedState.PLeft + 33
        wdth = _currentY - (Sizeh.Height / 2)
        aa.DrawString(_currentText, mojif, Brushes.Black, x, wdth)

        lpn.Width = 0.3
        _currentY = _currentY + 2.5
        ' The bottom rule at 0.3 closes the classification box. It also closes the third class
        ' cell, which has no short line of its own.
        aa.DrawLine(lpn, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(lpn, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        lpn.Width = 0.1
        ' The dividers at 30 and 150 bound the left labels, the descriptions and the class column.
        aa.DrawLine(lpn, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)

        aa.DrawLine(lpn, SharedState.PLeft + 150, _startY, SharedState.PLeft + 150, _currentY)
        ' The font, pen, brush and string format are disposed on the normal path here. The error
        ' path disposes the same four objects on its own.
        mojif.Dispose() : lpn.Dispose() : br1.Dispose() : sf.Dispose()
        ' Exit Sub keeps the normal path from falling into the error fallback below.
        Exit Sub


' This label is reached only through the error handler. The page keeps whatever had been drawn
' before the error.
no:
        ' The notice uses 72 point bold in the same family as the score, Messages.ә. The font in
        ' use when the error struck is disposed first.
        iSize = 72
        mojif.Dispose() : mojif = New Font(Messages.ә, iSize, FontStyle.Bold)
        ' The notice text is iqx. It is measured in the 72-point face before it is placed.
        _currentText = Messages.iqx
        Sizeh = aa.MeasureString(_currentText, mojif, 5000, sf)
        ' The notice is centred on a width of 210 from the page origin, not on PLeft, and placed
        ' 140 below PTop.
        x = (210 / 2) - (Sizeh.Width / 2)
        ' A notice 30 wide is placed from x 90, centring it on x 105. Its vertical centre is 140
        ' below PTop.
        wdth = SharedState.PTop + 140 - (Sizeh.Height / 2)
        ' The notice is drawn in silver, not black, over the page content already drawn.
        aa.DrawString(_currentText, mojif, Brushes.Silver, x, wdth)
        ' An error raised while this handler runs is not caught by it again and goes to the
        ' caller. Reaching End Sub without a Resume ends the handler and clears the error.
        mojif.Dispose() : lpn.Dispose() : br1.Dispose() : sf.Dispose()

    End Sub
End Class
End Namespace
