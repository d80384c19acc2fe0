Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class insatu
        Inherits Form

        ''' <summary>
        ''' Draws the summary table, then the floor and area tables, starting at _currentY and
        ''' advancing it past everything drawn so the caller can continue below. _startY ends at the
        ''' top of the last table. Horizontal positions are offsets from PLeft over a 180-unit
        ''' width. The method reads SharedState and the maincad controls directly, so both must hold
        ''' the current check data.
        ''' </summary>
        Private Sub DrawBuildingOutlineTables(ByVal g As Graphics)

            ' The pen starts at width 1 from its constructor, but Width is set to 0.3 or 0.1
            ' before any DrawLine, so every line in the tables uses one of those two widths. The
            ' pen is disposed on each of the three exits: the early exit after the area table, the
            ' normal end and the error handler.
            Dim p As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
            Dim SolidBrush1 As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
            ' fs holds the point size for every Font built in this method. It is reset to 9 before
            ' each table and raised to 72 only in the error handler, so each Font constructor
            ' below reads fs rather than a literal size.
            Dim fs As Single = 9

            ' This first Font is built before the error handler is set, so an exception here goes
            ' to the caller and not to err_. It is disposed and replaced almost at once by a Font
            ' with the same family, size and style, which is inside the handler's reach.
            Dim i_Font As New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)
            ' Despite the names, y3 always receives the horizontal position and y4 the vertical
            ' top of the next DrawString. Both are recomputed before every DrawString, so no
            ' position carries over from one string to the next by accident.
            Dim y3, y4 As Single

            ' A default StringFormat, passed only to MeasureString. DrawString is called without
            ' it, so text is drawn with the default layout while its size is measured with this
            ' one.
            Dim StrFormat As New System.Drawing.StringFormat()

            ' From here on, a failure in any Format, Space, Left, MeasureString or Font call jumps
            ' to err_ instead of reaching the caller. _currentY keeps whatever value it had
            ' reached at that point.
            On Error GoTo err_

            ' fs goes back to 9 and the font is rebuilt now that errors are routed to err_. A font
            ' failure from here on ends in the stamp drawn by the handler, not in an exception at
            ' the caller.
            fs = 9
            i_Font.Dispose()
            i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)

            ' _currentText is a field of the class, not a local, so the last string set here is
            ' still in it after the method returns. At this point it only supplies the sample
            ' string for the height measurement below, and every row overwrites it before drawing.
            _currentText = Messages.iyv()

            ' This measurement only supplies a text height. Every y4 centres its line on _currentY
            ' using size.Height from the most recent MeasureString, and later rows reassign size
            ' freely. The 5000 layout width keeps ordinary strings from wrapping while they are
            ' measured.
            Dim size As SizeF = g.MeasureString(_currentText, i_Font, 5000, StrFormat)

            ' HokokusyoBango 2 adds an extra first row with three fields, and its own dividers at
            ' 90 and 135 limited to that row. Other values start the table directly with the heavy
            ' top rule.
            If SharedState.HokokusyoBango = 2 Then
                ' The heavy pen is used for the summary table's top border in both branches. The
                ' same 0.3-then-0.1 switch follows in each branch, so the border is heavy and the
                ' row rules under it are thin.
                p.Width = 0.3
                ' The 2-unit gap separates the table from whatever the caller last drew at
                ' _currentY. The floor and area tables later open with the same 2-unit gap.
                _currentY = _currentY + 2
                ' Because _startY is set above the extra row, the outer verticals and the PLeft+45
                ' divider drawn when the table closes also run through this row. There the +45
                ' divider falls between the text at +10 and the field at +50.
                _startY = _currentY
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
                ' The text centre sits 3 below the top border; with the +3 after the texts, the
                ' extra row is 6 units tall, the same height as the standard rows below.
                _currentY = _currentY + 3
                _currentText = Messages.jtv()
                y3 = SharedState.PLeft + 10
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' EhimeSyosiki entries are concatenated exactly as stored, with no Format call, so
                ' whatever text the array holds is printed after the jtw() prefix. An empty entry
                ' leaves only the prefix.
                _currentText = Messages.jtw() & SharedState.EhimeSyosiki(454)
                y3 = SharedState.PLeft + 50
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' The three fields read EhimeSyosiki 454, 459 and 455 in print order, so the array
                ' order does not follow the order on the page. The texts at +50, +95 and +140 sit
                ' just right of the dividers at 45, 90 and 135.
                _currentText = Messages.jtx() & SharedState.EhimeSyosiki(459)
                y3 = SharedState.PLeft + 95
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jty() & SharedState.EhimeSyosiki(455)
                y3 = SharedState.PLeft + 140
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' From here the pen is thin: the rule that closes the extra row is 0.1, while the
                ' table's top border above it was drawn at 0.3.
                p.Width = 0.1
                _currentY = _currentY + 3

                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

                ' These dividers span only that first row, from _startY to the rule just drawn.
                g.DrawLine(p, CSng(SharedState.PLeft + 90), _startY, CSng(SharedState.PLeft + 90), _currentY)
                g.DrawLine(p, CSng(SharedState.PLeft + 135), _startY, CSng(SharedState.PLeft + 135), _currentY)
            Else
                p.Width = 0.3
                _currentY = _currentY + 2
                ' _startY records the table top; the closing verticals are drawn from here.
                _startY = _currentY
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If

            ' Standard row: +3 to the text centre, then +3 to the rule below, so each single-line
            ' row is 6 units tall.
            _currentY = _currentY + 3
            ' Standard rows draw the row label at PLeft+5 and the value at PLeft+55, which is 5
            ' units inside the table's left edge and 10 units right of the label/value divider at
            ' 45.
            _currentText = Messages.jtz()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' EhimeSyosiki(7) is printed verbatim, with no Format call. An empty entry leaves the
            ' value cell blank, while the row label and the rule below are still drawn.
            _currentText = SharedState.EhimeSyosiki(7)
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The branch without the extra row leaves the pen at 0.3, so it is set thin here for
            ' both paths.
            p.Width = 0.1
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' Same 6-unit row as above, reading EhimeSyosiki(8). Every standard row repeats this
            ' sequence of +3, label, value, +3 and full-width rule, so a new row keeps the table's
            ' rhythm only if it follows the same order.
            _currentText = Messages.jua()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = SharedState.EhimeSyosiki(8)
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jub() and juc() rows print EhimeSyosiki indices 3 and 4, after indices 7 and 8
            ' above, so the index order differs from the print order on the page.
            _currentText = Messages.jub()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = SharedState.EhimeSyosiki(3)
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            _currentText = Messages.juc()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = SharedState.EhimeSyosiki(4)
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jud() row carries three values on one line: the chosen text at +55, the jul()
            ' field at +100 and the jum() field at +140.
            _currentText = Messages.jud()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' These are separate Ifs, so when several fields equal jue() the last match (index
            ' 310) wins. With no match, the text still holds the row label from jud(), and that
            ' label becomes the prefix of the value.
            If SharedState.EhimeSyosiki(285) = Messages.jue() Then
                _currentText = Messages.juf()
            End If
            If SharedState.EhimeSyosiki(286) = Messages.jue() Then
                _currentText = Messages.jug()
            End If
            If SharedState.EhimeSyosiki(287) = Messages.jue() Then
                _currentText = Messages.juh()
            End If
            If SharedState.EhimeSyosiki(288) = Messages.jue() Then
                _currentText = Messages.jui()
            End If
            If SharedState.EhimeSyosiki(310) = Messages.jue() Then
                _currentText = Messages.juj()
            End If

            ' EhimeSyosiki(11) and juk() are appended to whichever text was chosen above.
            _currentText = _currentText & SharedState.EhimeSyosiki(11) & Messages.juk()

            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' EhimeSyosiki(71) follows jul() with no suffix. The jum() field at +140 puts
            ' EhimeSyosiki(12) between jum() and the same juk() suffix that was used for index 11
            ' at +55.
            _currentText = Messages.jul() & SharedState.EhimeSyosiki(71)
            y3 = SharedState.PLeft + 100
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.jum() & SharedState.EhimeSyosiki(12) & Messages.juk()
            y3 = SharedState.PLeft + 140
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jun() row has two chosen cells: one picked by Kaidate at +55 and one picked by
            ' TaiShindanKOHO at +100.
            _currentText = Messages.jun()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Kaidate values other than 0, 1 and 2 leave the jun() row label as the text of this
            ' cell.
            If SharedState.Kaidate = 0 Then
                ' Each If tests a different value of the same number, so at most one of them can
                ' fire and their order does not matter here. Any unmatched value falls back as
                ' described above.
                _currentText = Messages.juo()
            End If
            If SharedState.Kaidate = 1 Then
                _currentText = Messages.jup()
            End If
            If SharedState.Kaidate = 2 Then
                _currentText = Messages.juq()
            End If

            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TaiShindanKOHO outside 1–3 leaves the previous cell's text to be drawn again at
            ' +100.
            If SharedState.TaiShindanKOHO = 1 Then
                ' An ElseIf chain, so exactly one of the three messages is chosen for each value
                ' from 1 to 3. The text drawn at +100 is independent of the Kaidate text only when
                ' TaiShindanKOHO is in that range.
                _currentText = Messages.jur()
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                _currentText = Messages.jus()
            ElseIf SharedState.TaiShindanKOHO = 3 Then
                _currentText = Messages.jut()
            End If
            y3 = SharedState.PLeft + 100
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The juu() row is two lines tall: the roof type at +55 and Komoku(14) at +100 on the
            ' first line, and Komoku(15) on the second. Its height is 3 + 4 + 3 = 10 units, not 6.
            _currentText = Messages.juu()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Every YaneSyurui other than 0 and 1, negatives included, prints jdg().
            If SharedState.YaneSyurui = 0 Then
                ' An If/ElseIf/Else chain, so unlike the separate Ifs in the rows above, this cell
                ' can never fall back to the row label.
                _currentText = Messages.jde()
            ElseIf SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdf()
            Else
                _currentText = Messages.jdg()
            End If

            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Komoku(14) is appended to juv() exactly as stored. The prefix is printed even when
            ' the entry is empty.
            _currentText = Messages.juv() & SharedState.Komoku(14)

            y3 = SharedState.PLeft + 100
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The second Komoku line goes 4 below the first, inside the same cell, with no rule
            ' between.
            _currentY = _currentY + 4
            _currentText = Messages.juw() & SharedState.Komoku(15)

            y3 = SharedState.PLeft + 100
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jux() row shows one cell at +55, chosen first by TaiShindan and then by the
            ' story-height boxes or by TairyokuKeisan.
            _currentText = Messages.jux()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TaiShindan values other than 1 and 2 leave this cell empty; only the rule below is
            ' drawn.
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.juy()
                ' Val reads the leading number of each text box. An empty or non-numeric box
                ' counts as 0 and never triggers the added juz() text.
                If Val(maincad.StoryHeightFirstFloorTextBox.Text) > 2.8 Or Val(maincad.StoryHeightSecondFloorTextBox.Text) > 2.8 Or Val(maincad.StoryHeightThirdFloorTextBox.Text) > 2.8 Then
                    ' The 2.8 test reads the same three story-height boxes as the 3.2 test in the
                    ' floor table. Or in Visual Basic evaluates every operand, so all three boxes
                    ' are read even after one has matched.
                    _currentText = _currentText & Messages.juz()
                End If

                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            ElseIf SharedState.TaiShindan = 2 Then
                ' Only TairyokuKeisan 1 and 11 have texts here. Any other value leaves the jux()
                ' row label as the text, and it is drawn in this cell too.
                If SharedState.TairyokuKeisan = 1 Then
                    _currentText = Messages.jva()
                ElseIf SharedState.TairyokuKeisan = 11 Then
                    _currentText = Messages.jvb()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jvc() row shows jvd() or jve() at +55. The Else branch means this cell always
            ' shows one of the two.
            _currentText = Messages.jvc()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Only TairyokuKeisan 2 selects jvd(); every other value, including 1, 11 and 22,
            ' prints jve().
            If SharedState.TairyokuKeisan = 2 Then
                _currentText = Messages.jvd()
            Else
                _currentText = Messages.jve()
            End If

            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jvf() row shows one of four texts at +55, chosen by TaiShindanKOHO and
            ' TairyokuKeisan in the order below.
            _currentText = Messages.jvf()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Order matters: TaiShindanKOHO 2 takes priority over both TairyokuKeisan checks, and
            ' any unmatched case falls to jvj().
            If SharedState.TaiShindanKOHO = 2 Then
                _currentText = Messages.jvg()
            ElseIf SharedState.TairyokuKeisan = 2 Then
                _currentText = Messages.jvh()
            ElseIf SharedState.TairyokuKeisan = 22 Then
                _currentText = Messages.jvi()
            Else
                _currentText = Messages.jvj()
            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jvk() row chooses its text from TaiShindan 1 or 2 with separate Ifs; the two
            ' values exclude each other, so at most one fires.
            _currentText = Messages.jvk()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TaiShindan values other than 1 and 2 leave the jvk() label as the cell text.
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.jvl()
            End If
            If SharedState.TaiShindan = 2 Then
                _currentText = Messages.jvm()
            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' This row exists only for Kouzoutai above 1. Only 1.5 and 1.25 have their own texts;
            ' other values redraw the jvn() label in the value cell.
            If SharedState.Kouzoutai > 1 Then
                ' The row's own rule is inside this If, so when Kouzoutai is 1 or less nothing is
                ' drawn and the jvq() row follows straight after the jvk() row's rule.
                _currentY = _currentY + 3
                _currentText = Messages.jvn()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If SharedState.Kouzoutai = 1.5 Then
                    _currentText = Messages.jvo()
                End If
                If SharedState.Kouzoutai = 1.25 Then
                    _currentText = Messages.jvp()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If

            _currentY = _currentY + 3
            ' The jvq() row shows the text for JisinTiikiKeisu at +55. The five tests compare
            ' distinct values, so at most one of them fires.
            _currentText = Messages.jvq()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Only the exact values 1.2, 1, 0.9, 0.8 and 0.7 select a text. Any other value leaves
            ' the jvq() label as the cell text.
            If SharedState.JisinTiikiKeisu = 1.2 Then
                _currentText = Messages.jvr()
            End If
            If SharedState.JisinTiikiKeisu = 1 Then
                _currentText = Messages.jvs()
            End If
            If SharedState.JisinTiikiKeisu = 0.9 Then
                _currentText = Messages.jvt()
            End If
            If SharedState.JisinTiikiKeisu = 0.8 Then
                _currentText = Messages.jvu()
            End If
            If SharedState.JisinTiikiKeisu = 0.7 Then
                _currentText = Messages.jvv()
            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jvw() row shows either the formatted ground factor or the fixed ioz() text,
            ' depending only on the Check軟弱地盤 box.
            _currentText = Messages.jvw()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The ground factor is printed only when Check軟弱地盤 is ticked; otherwise the fixed
            ' ioz() text replaces it.
            If maincad.Check軟弱地盤.Checked Then
                ' JibanBairitu is formatted with the ieo() pattern, the same pattern used for most
                ' numeric values in this method. Format returns a string, so the number is not
                ' rounded in SharedState.
                _currentText = Format(SharedState.JibanBairitu, Messages.ieo())
            Else
                _currentText = Messages.ioz()
            End If

            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jvx() row holds the TasetuTiku text at +55 and, for TasetuTiku 2, the snow depth
            ' further right on the same line.
            _currentText = Messages.jvx()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TasetuTiku values other than 1 and 2 leave the jvx() row label as the cell text.
            ' They also skip the snow-depth texts below, which need TasetuTiku 2.
            If SharedState.TasetuTiku = 1 Then
                _currentText = Messages.jvy()
            End If
            If SharedState.TasetuTiku = 2 Then
                _currentText = Messages.jvz()
            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' With TaiShindan 2 and TairyokuKeisan 1, the snow depth moves left to +90 so
            ' SekisetuTaniJ fits at +125 on the same line. Otherwise the depth is drawn alone at
            ' +100.
            If SharedState.TasetuTiku = 2 Then
                If SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 Then
                    _currentText = Messages.jwa() & Format(SharedState.SekisetuHukasa, Messages.ieo()) & Messages.jwb()
                    y3 = SharedState.PLeft + 90
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                    _currentText = Messages.jwc() & Format(SharedState.SekisetuTaniJ, Messages.ieo()) & Messages.jwd()
                    y3 = SharedState.PLeft + 125
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                Else
                    _currentText = Messages.jwa() & Format(SharedState.SekisetuHukasa, Messages.ieo()) & Messages.jwb()
                    y3 = SharedState.PLeft + 100
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                End If
            End If
            ' Two sub-rows under the snow row. Their rules start at PLeft+45, so the label cell
            ' keeps spanning all three lines.
            If SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 Then

                ' These sub-rows depend only on TaiShindan and TairyokuKeisan, not on TasetuTiku.
                ' They therefore appear even when the snow-depth texts above were not drawn.
                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft + 45), _currentY, CSng(SharedState.PLeft + 180), _currentY)

                _currentY = _currentY + 3
                ' SekisetuYane is multiplied by 10 before formatting, so a stored 0.25 is
                ' formatted as 2.5.
                _currentText = Messages.jwe() & Format(SharedState.SekisetuYane * 10, Messages.ieo()) & Messages.jwf()
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' SekisetuNoki uses the ihk() format, while its neighbours use ieo().
                _currentText = Messages.jwg() & Format(SharedState.SekisetuNoki, Messages.ihk()) & Messages.jwb()
                ' At +90 and +125 the two texts on this sub-row line up with the depth and
                ' SekisetuTaniJ texts drawn on the first line of the snow row.
                y3 = SharedState.PLeft + 90
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jwh() & Format(SharedState.SekisetuTuika, Messages.ieo()) & Messages.jwi()
                y3 = SharedState.PLeft + 125
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft + 45), _currentY, CSng(SharedState.PLeft + 180), _currentY)

                _currentY = _currentY + 3
                ' SekisetuJisin has a prefix but no suffix, unlike the other snow values, and it
                ' is the only text on the last sub-row.
                _currentText = Messages.jwj() & Format(SharedState.SekisetuJisin, Messages.ieo())
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            End If
            ' This rule closes the snow row whichever path ran, so the snow row is 6 units tall
            ' without the sub-rows and 18 units tall with them (three lines of 3 + 3).
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            _currentY = _currentY + 3
            ' The jwk() row shows a single character from Label基礎仕様 in the alternate font at +55,
            ' then the foundation description in InsatuFont at +70.
            _currentText = Messages.jwk()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' For a single character, the font switches to hqg() when InsatuFont equals ә(),
            ' otherwise to idx(). The base font is recreated right after, so the next text is back
            ' in InsatuFont.
            i_Font.Dispose()
            If SharedState.InsatuFont = Messages.ә() Then
                i_Font = New System.Drawing.Font(Messages.hqg(), fs, System.Drawing.FontStyle.Regular)
            Else
                i_Font = New System.Drawing.Font(Messages.idx(), fs, System.Drawing.FontStyle.Regular)
            End If

            ' Only the last character of Label基礎仕様.Text is printed; an empty label draws nothing
            ' here.
            _currentText = Strings.Right(maincad.Label基礎仕様.Text, 1)
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            i_Font.Dispose()
            i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)

            ' These radio checks are separate Ifs. If more than one is checked, the last listed
            ' wins. If none is checked, the character taken from Label基礎仕様 remains the text and is
            ' drawn again at +70.
            If maincad.FoundationRebarRadio1.Checked Then
                _currentText = Messages.jwl()
            End If
            If maincad.FoundationRebarRadio2.Checked Then
                _currentText = Messages.jwm()
            End If
            If maincad.FoundationPlainRadio1.Checked Then
                _currentText = Messages.jwn()
            End If
            If maincad.FoundationUnreinforcedRadio3.Checked Then
                _currentText = Messages.jwo()
            End If
            If maincad.FoundationPlainRadio2.Checked Then
                _currentText = Messages.jwp()
            End If
            If maincad.FoundationCobbleRadio1.Checked Then
                _currentText = Messages.jwq()
            End If
            If maincad.FoundationCobbleRadio2.Checked Then
                _currentText = Messages.jwr()
            End If
            If maincad.Radio基礎その他.Checked Then
                _currentText = Messages.jws()
            End If

            ' The description sits at +70, which leaves the space from +55 to +70 for the single
            ' character drawn just before it in the alternate font.
            y3 = SharedState.PLeft + 70
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' TaiShindan 1 adds the jwt() row. Its symbol and description follow the same two-font
            ' pattern as the foundation row above, with the symbol at +55 and the text at +70.
            If SharedState.TaiShindan = 1 Then

                _currentY = _currentY + 3
                _currentText = Messages.jwt()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                i_Font.Dispose()
                If SharedState.InsatuFont = Messages.ә() Then
                    i_Font = New System.Drawing.Font(Messages.hqg(), fs, System.Drawing.FontStyle.Regular)
                Else
                    i_Font = New System.Drawing.Font(Messages.idx(), fs, System.Drawing.FontStyle.Regular)
                End If

                ' WFloorUse chooses both the symbol (alternate font, +55) and its description
                ' (base font, +70). Values outside 1–3 leave the earlier text in both places.
                If SharedState.WFloorUse = 1 Then
                    ' Each WFloorUse value selects a pair: isz() with jwu() for 1, irz() with
                    ' jwv() for 2, and isa() with jww() for 3. The same symbols isz(), irz() and
                    ' isa() are reused for WWSetugoNo codes 1, 2 and 3 below.
                    _currentText = Messages.isz()
                End If
                If SharedState.WFloorUse = 2 Then
                    _currentText = Messages.irz()
                End If
                If SharedState.WFloorUse = 3 Then
                    _currentText = Messages.isa()
                End If

                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                i_Font.Dispose()
                i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)

                If SharedState.WFloorUse = 1 Then
                    _currentText = Messages.jwu()
                End If
                If SharedState.WFloorUse = 2 Then
                    _currentText = Messages.jwv()
                End If
                If SharedState.WFloorUse = 3 Then
                    _currentText = Messages.jww()
                End If
                ' jma() is appended to the description whatever WFloorUse text was chosen.
                If SharedState.WYukaSiyoHukinuke Then
                    _currentText = _currentText & Messages.jma()
                End If
                y3 = SharedState.PLeft + 70
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            End If

            ' The row is shown only with TaiShindanKOHO 2 and a positive EhimeSyosiki(53). Val
            ' turns empty or non-numeric text into 0, which hides the row.
            If SharedState.TaiShindanKOHO = 2 And Val(SharedState.EhimeSyosiki(53)) > 0 Then

                _currentY = _currentY + 3
                ' This row is drawn entirely with InsatuFont; no font switch happens between its
                ' label and its value.
                _currentText = Messages.jwx()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' EhimeSyosiki(53) is printed as stored, between jwy() and jwz(). Only the
                ' visibility test above converts it with Val.
                _currentText = Messages.jwy() & SharedState.EhimeSyosiki(53) & Messages.jwz()
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If

            _currentY = _currentY + 3
            ' The huv() label is drawn in InsatuFont; the switch to the alternate font happens
            ' only after it, for the cell contents.
            _currentText = Messages.huv()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The alternate font set here stays in force for every string in the following block,
            ' including the descriptive texts, until InsatuFont is restored after it.
            i_Font.Dispose()
            If SharedState.InsatuFont = Messages.ә() Then
                i_Font = New System.Drawing.Font(Messages.hqg(), fs, System.Drawing.FontStyle.Regular)
            Else
                i_Font = New System.Drawing.Font(Messages.idx(), fs, System.Drawing.FontStyle.Regular)
            End If

            ' WWSetugoNo codes 1, 21, 2, 3 and 4 are recognised; any other code leaves the row
            ' label from huv() as the text. The symbol goes at +55 and its description at +70,
            ' both in the alternate font.
            If SharedState.TaiShindan = 1 Then
                ' For TaiShindan 1 the code in WWSetugoNo(1) picks a symbol at +55 and a
                ' description at +70. The five tests compare distinct values, so at most one fires
                ' in each chain.
                If SharedState.WWSetugoNo(1) = 1 Then
                    _currentText = Messages.isz()
                End If
                If SharedState.WWSetugoNo(1) = 21 Then
                    _currentText = Messages.ixi()
                End If
                If SharedState.WWSetugoNo(1) = 2 Then
                    _currentText = Messages.irz()
                End If
                If SharedState.WWSetugoNo(1) = 3 Then
                    _currentText = Messages.isa()
                End If
                If SharedState.WWSetugoNo(1) = 4 Then
                    _currentText = Messages.isb()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' The second chain repeats the code tests to pick the description. When the code
                ' is not recognised, the huv() label stays in _currentText and is drawn at both
                ' +55 and +70.
                If SharedState.WWSetugoNo(1) = 1 Then
                    _currentText = Messages.jxa()
                End If
                If SharedState.WWSetugoNo(1) = 21 Then
                    _currentText = Messages.jxb()
                End If
                If SharedState.WWSetugoNo(1) = 2 Then
                    _currentText = Messages.jxc()
                End If
                If SharedState.WWSetugoNo(1) = 3 Then
                    _currentText = Messages.itc()
                End If
                If SharedState.WWSetugoNo(1) = 4 Then
                    _currentText = Messages.itd()
                End If
                y3 = SharedState.PLeft + 70
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            Else
                ' Outside TaiShindan 1, the cell holds one line per level, 4 units apart. Kaidate
                ' 2 prints WWSetugoNo(3), then (2), then (1). Kaidate 1 prints (2), then (1).
                ' Kaidate 0 jumps straight to the last line.
                If SharedState.Kaidate = 1 Then
                Else
                    If SharedState.Kaidate = 0 Then
                        _currentText = ""
                        ' The jump lands in the shared last line with an empty prefix. That is why
                        ' a Kaidate 0 line shows only the WWSetugoNo(1) text, while the other
                        ' paths start it with jxn().
                        GoTo Pass__
                    End If
                    ' This path is taken for every Kaidate other than 0 and 1, so a value such as
                    ' 3 also prints the WWSetugoNo(3) line and the row becomes three lines tall,
                    ' as for Kaidate 2.
                    If SharedState.WWSetugoNo(3) = 1 Then
                        _currentText = Messages.jxd()
                    End If
                    If SharedState.WWSetugoNo(3) = 21 Then
                        _currentText = Messages.jxe()
                    End If
                    If SharedState.WWSetugoNo(3) = 2 Then
                        _currentText = Messages.jxf()
                    End If
                    If SharedState.WWSetugoNo(3) = 3 Then
                        _currentText = Messages.jxg()
                    End If
                    If SharedState.WWSetugoNo(3) = 4 Then
                        _currentText = Messages.jxh()
                    End If
                    y3 = SharedState.PLeft + 55
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                    ' Advancing 4 instead of 3 keeps the next line inside the same cell with no
                    ' rule between them.
                    _currentY = _currentY + 4
                End If
                ' For Kaidate 1 this is the first line of the cell, at the row's original centre;
                ' for the other values that reach here it is the second line, 4 lower. An
                ' unmatched code leaves the previous text, which is drawn again on this line.
                If SharedState.WWSetugoNo(2) = 1 Then
                    _currentText = Messages.jxi()
                End If
                If SharedState.WWSetugoNo(2) = 21 Then
                    _currentText = Messages.jxj()
                End If
                If SharedState.WWSetugoNo(2) = 2 Then
                    _currentText = Messages.jxk()
                End If
                If SharedState.WWSetugoNo(2) = 3 Then
                    _currentText = Messages.jxl()
                End If
                If SharedState.WWSetugoNo(2) = 4 Then
                    _currentText = Messages.jxm()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentY = _currentY + 4
                ' Prefix for the WWSetugoNo(1) line; the Kaidate 0 path enters just below with an
                ' empty prefix instead.
                _currentText = Messages.jxn()
Pass__:
                ' These tests append to the prefix rather than replace it. An unrecognised code
                ' therefore prints jxn() alone, or an empty string on the Kaidate 0 path.
                If SharedState.WWSetugoNo(1) = 1 Then
                    _currentText = _currentText & Messages.jxo()
                End If
                If SharedState.WWSetugoNo(1) = 21 Then
                    _currentText = _currentText & Messages.jxp()
                End If
                If SharedState.WWSetugoNo(1) = 2 Then
                    _currentText = _currentText & Messages.jxq()
                End If
                If SharedState.WWSetugoNo(1) = 3 Then
                    _currentText = _currentText & Messages.jxr()
                End If
                If SharedState.WWSetugoNo(1) = 4 Then
                    _currentText = _currentText & Messages.jxs()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            End If

            ' Restores InsatuFont after the alternate font that covered the whole block above.
            i_Font.Dispose()
            i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)

            ' This rule closes the huv() row. Outside TaiShindan 1 its height is 6, 10 or 14 units
            ' for Kaidate 0, 1 or 2: 3 to the first centre, 4 for each extra line, then 3 to the
            ' rule.
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            If SharedState.TaiShindan = 1 Then

                _currentY = _currentY + 3
                ' TaiShindan 1 and the other values use different label and text messages (jxt,
                ' jxu and jxv against jee, jxw and qij), but both read the same Check非木造割増1 box.
                _currentText = Messages.jxt()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' The two checks are complements, so exactly one text is chosen.
                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Messages.jxu()
                End If
                If maincad.Check非木造割増1.Checked Then
                    _currentText = Messages.jxv()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            Else

                _currentY = _currentY + 3
                _currentText = Messages.jee()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Messages.jxw()
                End If
                If maincad.Check非木造割増1.Checked Then
                    _currentText = Messages.qij()
                End If
                y3 = SharedState.PLeft + 55
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            End If

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' The second Check非木造割増2 row exists only when Kaidate is 2.
            If SharedState.Kaidate = 2 Then

                ' The second row mirrors the first: TaiShindan 1 uses jxx, jxy and jxz, other
                ' values use jya, jyb and jyc, and both read Check非木造割増2.
                If SharedState.TaiShindan = 1 Then
                    _currentY = _currentY + 3
                    _currentText = Messages.jxx()
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                    If maincad.Check非木造割増2.Checked = False Then
                        _currentText = Messages.jxy()
                    End If
                    If maincad.Check非木造割増2.Checked Then
                        _currentText = Messages.jxz()
                    End If
                    y3 = SharedState.PLeft + 55
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                Else
                    _currentY = _currentY + 3
                    _currentText = Messages.jya()
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                    If maincad.Check非木造割増2.Checked = False Then
                        _currentText = Messages.jyb()
                    End If
                    If maincad.Check非木造割増2.Checked Then
                        _currentText = Messages.jyc()
                    End If
                    y3 = SharedState.PLeft + 55
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                End If
                _currentY = _currentY + 3
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            End If

            _currentY = _currentY + 3
            ' The jyd() row shows one of two texts from JokaiChk1 at +55.
            _currentText = Messages.jyd()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Both states of JokaiChk1 are covered, so a text is always chosen.
            If SharedState.JokaiChk1 Then
                _currentText = Messages.jye()
            End If
            If SharedState.JokaiChk1 = False Then
                _currentText = Messages.jyf()
            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyg() row is the last row of the summary table; the heavy bottom rule drawn next
            ' closes the table directly under it.
            _currentText = Messages.jyg()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Miman900Chk takes precedence; DFRenkabe matters only when Miman900Chk is False.
            If SharedState.Miman900Chk Then
                _currentText = Messages.jyh()
            Else
                If SharedState.DFRenkabe = True Then
                    _currentText = Messages.jyi()
                Else
                    _currentText = Messages.jyj()
                End If

            End If
            y3 = SharedState.PLeft + 55
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Closes the summary table with a heavy bottom rule and outer sides running from
            ' _startY. A thin divider at PLeft+45 follows. Pen width persists across DrawLine
            ' calls, so it is set before each group.
            p.Width = 0.3
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft + 45), _startY, CSng(SharedState.PLeft + 45), _currentY)
            ' Heavy pen again for the top rule of the floor table.
            p.Width = 0.3

            _currentY = _currentY + 2
            ' _startY now marks the top of the floor table. The summary table's verticals are
            ' already drawn, so its top is no longer needed.
            _startY = _currentY
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' Rebuilds the base font so the floor table starts in InsatuFont at 9 points, whatever
            ' font switches came before.
            fs = 9
            i_Font.Dispose()
            i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)
            '
            ' ここから階に関する事項-----------------------------------------------------
            '
            _currentY = _currentY + 3
            ' From here each string is measured before it is placed, so size holds the width and
            ' height of the exact string drawn. Centring and right alignment both depend on this
            ' measurement.
            _currentText = Messages.hpy()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            ' Centres the heading in the first value cell. That cell runs from PLeft+45 to
            ' PLeft+90, so its middle is 45 + 45/2 = 67.5. The other headings use 112.5 and 157.5
            ' the same way.
            y3 = SharedState.PLeft + 67.5 - (size.Width / 2)
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Kaidate 0 leaves only the first value column, 1 the first two, and 2 all three. This
            ' GoTo chain skips the remaining columns, and the same chain recurs in every row
            ' below.
            If SharedState.Kaidate = 0 Then
                GoTo 1010
            End If

            _currentText = Messages.hqa()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 112.5 - (size.Width / 2)
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1010
            End If

            _currentText = Messages.hqc()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 157.5 - (size.Width / 2)
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

1010:
            ' The floor table uses the same 3 + 3 row rhythm as the summary table. This rule,
            ' under the heading row, is still drawn with the 0.3 pen set for the top border.
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            ' Diagonal from the table's top-left corner to the bottom of the label cell, crossing
            ' the empty corner cell of the heading row. It is drawn after the rule so both end at
            ' the same y.
            g.DrawLine(p, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft + 45), _currentY)

            _currentY = _currentY + 3
            ' Each floor row has a label at +5, a unit text right-aligned against the +45 divider,
            ' and up to three values right-aligned in their columns.
            _currentText = Messages.jyk()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The unit label right-aligns at PLeft+44, one unit left of the label/value divider at
            ' 45.
            _currentText = Messages.iii()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Columns 1, 2 and 3 read index 1, 2 and 3 of the array, matching the heading order
            ' hpy(), hqa() and hqc(). The ihk() pattern turns the value into the text whose length
            ' decides the padding below.
            _currentText = Format(SharedState.構造階高(1), Messages.ihk())
            ' Pads the value on the left to 10 characters. For example, a 4-character "12.5" gets
            ' 6 spaces. The spaces are both measured and drawn, so the digits still end at the
            ' alignment point. A value already longer than 10 characters gives Space a negative
            ' count, which raises and sends the page to err_.
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            ' The first value column right-aligns at PLeft+75, the second at 120 and the third at
            ' 165. Each point is 15 units inside its cell's right edge (90, 135, 180).
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' This chain mirrors the heading row: Kaidate 0 stops after column 1 and Kaidate 1
            ' after column 2. Every other value, not only 2, fills all three columns.
            If SharedState.Kaidate = 0 Then
                GoTo 1020
            End If

            _currentText = Format(SharedState.構造階高(2), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1020
            End If

            _currentText = Format(SharedState.構造階高(3), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

1020:
            _currentY = _currentY + 3
            ' The thin pen starts only here, so the rule under the heading row and the diagonal
            ' were drawn at 0.3, while every rule from this one on is 0.1.
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyl() row has the same layout as the row above but reads 構造横階高, again with the
            ' ihk() pattern and the same three alignment points.
            _currentText = Messages.jyl()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.iii()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Format(SharedState.構造横階高(1), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1030
            End If

            _currentText = Format(SharedState.構造横階高(2), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1030
            End If

            _currentText = Format(SharedState.構造横階高(3), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
1030:
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jym() row reads 構造横架 with the ihk() pattern and follows the same column chain.
            _currentText = Messages.jym()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.iii()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Format(SharedState.構造横架(1), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1040
            End If

            _currentText = Format(SharedState.構造横架(2), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1040
            End If

            _currentText = Format(SharedState.構造横架(3), Messages.ihk())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
1040:
            ' The N-value row appears only when KanaKeisanCHK is nonzero and at least one text box
            ' exceeds 3.2. Val makes empty boxes 0.
            If SharedState.KanaKeisanCHK = 0 Then
                GoTo 1200
            End If
            If Val(maincad.StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(maincad.StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(maincad.StoryHeightThirdFloorTextBox.Text) <= 3.2 Then
                GoTo 1200
            End If

            _currentY = _currentY + 3
            ' Each optional row draws the rule above itself. When a row is skipped, no empty band
            ' and no doubled rule appear; the previous row simply extends to the next rule drawn.
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            _currentText = Messages.jyn()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The imu() marker is appended only so it counts in the measured width; the cut below
            ' removes it and anything after it, so it never reaches the page.
            _currentText = Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.imu()
            ' The padding counts the marker's characters too. A value of n characters with a
            ' marker of m characters gets 10 − n − m spaces, so values and markers together fill
            ' 10 characters.
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            ' The cut comes after y3 is fixed on purpose: the measured width still includes the
            ' marker, so the visible number ends short of the column edge by the marker's width.
            ' Every value in a column gets the same right margin. Cutting before measuring would
            ' push each value right by that width.
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1200
            End If

            ' Columns 2 and 3 read 構造Ｎ値(2) and (3) with the same ieo() pattern and marker,
            ' stopping at the same Kaidate tests as the rows above.
            _currentText = Format(SharedState.構造Ｎ値(2), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1200
            End If

            _currentText = Format(SharedState.構造Ｎ値(3), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
1200:
            ' TaiShindan 2 skips the row built from the Label階高…割増2 labels.
            If SharedState.TaiShindan = 2 Then GoTo 1400

            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyo() row prints the numbers read from the Label階高…割増2 labels, reformatted with
            ' ieo(). Nothing is read from SharedState for this row.
            _currentText = Messages.jyo()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' Label values below 1, including empty or non-numeric labels that Val reads as 0,
            ' print jyp() instead of a number.
            If Val(maincad.Label階高1階割増2.Text) < 1 Then
                _currentText = Messages.jyp()
            Else
                ' Val takes the leading number of the label's text, so trailing characters after
                ' the number are ignored and the number is then formatted again with ieo().
                _currentText = Format(Val(maincad.Label階高1階割増2.Text), Messages.ieo()) & Messages.imu()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1400
            End If
            If Val(maincad.Label階高2階割増2.Text) < 1 Then
                _currentText = Messages.jyp()
            Else
                _currentText = Format(Val(maincad.Label階高2階割増2.Text), Messages.ieo()) & Messages.imu()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1400
            End If
            If Val(maincad.Label階高3階割増2.Text) < 1 Then
                _currentText = Messages.jyp()
            Else
                _currentText = Format(Val(maincad.Label階高3階割増2.Text), Messages.ieo()) & Messages.imu()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

1400:
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyq() row uses jdh() as its unit text, right-aligned against +44 like the other
            ' unit texts.
            _currentText = Messages.jyq()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.jdh()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' The load row fills columns from the left so that the last filled column always shows
            ' YaneJuryo. Kaidate 0 puts YaneJuryo in column 1. Kaidate 1 puts FloorLoad, then
            ' YaneJuryo. Kaidate 2 puts FloorLoad2, FloorLoad, then YaneJuryo.
            If SharedState.Kaidate = 0 Then
                _currentText = Format(SharedState.YaneJuryo, Messages.ieo()) & Messages.imu()
            ElseIf SharedState.Kaidate = 1 Then
                _currentText = Format(SharedState.FloorLoad, Messages.ieo()) & Messages.imu()
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Format(SharedState.FloorLoad2, Messages.ieo()) & Messages.imu()
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1500
            End If

            ' Second column of the same scheme: YaneJuryo when it is the last column (Kaidate 1),
            ' FloorLoad when a third column follows.
            If SharedState.Kaidate = 1 Then
                _currentText = Format(SharedState.YaneJuryo, Messages.ieo()) & Messages.imu()
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Format(SharedState.FloorLoad, Messages.ieo()) & Messages.imu()
            End If

            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1500
            End If

            ' Only Kaidate values other than 0 and 1 reach this point, and column 3 always shows
            ' YaneJuryo, which keeps YaneJuryo in the last filled column.
            _currentText = Format(SharedState.YaneJuryo, Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

1500:
            ' Closes the floor table with a heavy outline and thin verticals at 45, 90 and 135,
            ' then opens the area table at a fresh _startY.
            p.Width = 0.3
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft + 45), _startY, CSng(SharedState.PLeft + 45), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 90), _startY, CSng(SharedState.PLeft + 90), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 135), _startY, CSng(SharedState.PLeft + 135), _currentY)

            ' The same 2-unit gap separates the floor table from the area table as separates the
            ' summary table from the floor table.
            p.Width = 0.3
            _currentY = _currentY + 2
            _startY = _currentY
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            ' The font is rebuilt to InsatuFont at 9 points before the area table, as it was
            ' before the floor table.
            fs = 9
            i_Font.Dispose()
            i_Font = New System.Drawing.Font(SharedState.InsatuFont, fs, System.Drawing.FontStyle.Regular)

            ' This row is for TaiShindan 1 only. The rule under it is heavy (0.3) to set it apart,
            ' and the pen goes back to 0.1 afterwards.
            If SharedState.TaiShindan = 1 Then
                _currentY = _currentY + 3
                ' The jyr() label is placed with the size measured last in the floor table. Only
                ' its height is read, and that measurement used the same 9-point InsatuFont.
                _currentText = Messages.jyr()
                y3 = SharedState.PLeft + 5
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' igg() is the unit text of every row in the area table, right-aligned against
                ' PLeft+44 as iii() and jdh() were in the floor table.
                _currentText = Messages.igg()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 44 - size.Width
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' TyokuYukaMenseki fills columns 1 to 3 by index, with the same Kaidate chain,
                ' padding and marker cut as the floor table.
                _currentText = Format(SharedState.TyokuYukaMenseki(1), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If SharedState.Kaidate = 0 Then
                    GoTo 1810
                End If

                _currentText = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If SharedState.Kaidate = 1 Then
                    GoTo 1810
                End If

                _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
1810:
                _currentY = _currentY + 3
                p.Width = 0.3
                g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

                p.Width = 0.1
            End If

            _currentY = _currentY + 3
            ' The jys() row is shown for every TaiShindan and Kaidate; only the number of filled
            ' columns changes.
            _currentText = Messages.jys()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Format(SharedState.TyokuKoyaMenseki(1), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            ' The bracketed HituyoQD(n, 18) part is appended after the marker cut. It is therefore
            ' outside the alignment width and extends to the right of the aligned value. It
            ' appears only for TairyokuKeisan 1 with a positive area.
            If SharedState.TairyokuKeisan = 1 And SharedState.TyokuKoyaMenseki(1) > 0 Then
                _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(1, 18), Messages.ieo()) & Messages.ihu()
            End If
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                GoTo 1820
            End If

            _currentText = Format(SharedState.TyokuKoyaMenseki(2), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            ' Column 2 applies the same test to TyokuKoyaMenseki(2) and HituyoQD(2, 18). Each
            ' column checks its own area, so one column can show the bracketed addition while
            ' another does not.
            If SharedState.TairyokuKeisan = 1 And SharedState.TyokuKoyaMenseki(2) > 0 Then
                _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(2, 18), Messages.ieo()) & Messages.ihu()
            End If
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 1820
            End If

            _currentText = Format(SharedState.TyokuKoyaMenseki(3), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            ' Column 3 is the last place HituyoQD column 18 is printed; the note after the table
            ' tests the same three entries.
            If SharedState.TairyokuKeisan = 1 And SharedState.TyokuKoyaMenseki(3) > 0 Then
                _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(3, 18), Messages.ieo()) & Messages.ihu()
            End If
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

1820:
            ' Kaidate 0 skips the TyokuBalMenseki row entirely. Otherwise the highest filled
            ' column shows jyu() instead of a value.
            If SharedState.Kaidate = 0 Then
                GoTo 1900
            End If

            _currentY = _currentY + 3
            ' The thin pen is set here because the row that restores 0.1 may have been skipped,
            ' leaving 0.3 from the table's top rule.
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyt() row shows TyokuBalMenseki values in every column except the last filled
            ' one.
            _currentText = Messages.jyt()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 0 Then
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ElseIf SharedState.Kaidate = 1 Then

                ' For Kaidate 1 the value fills column 1 and jyu() sits in column 2. A Kaidate
                ' outside 1 and 2 matches no branch, so the row then shows only its label and
                ' unit.
                _currentText = Format(SharedState.TyokuBalMenseki(1), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                If SharedState.TairyokuKeisan = 1 And SharedState.TyokuBalMenseki(1) > 0 Then
                    ' Same bracketed addition as the roof-area row, but using HituyoQD column 17.
                    _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(1, 17), Messages.ieo()) & Messages.ihu()
                End If
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' jyu() is measured without Space padding, so its own width alone sets its
                ' position: it right-aligns at the +120 column point.
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Format(SharedState.TyokuBalMenseki(1), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                ' For Kaidate 2, columns 1 and 2 each get their own bracketed HituyoQD column-17
                ' addition, tested against their own TyokuBalMenseki entry.
                If SharedState.TairyokuKeisan = 1 And SharedState.TyokuBalMenseki(1) > 0 Then
                    _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(1, 17), Messages.ieo()) & Messages.ihu()
                End If
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Format(SharedState.TyokuBalMenseki(2), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                If SharedState.TairyokuKeisan = 1 And SharedState.TyokuBalMenseki(2) > 0 Then
                    _currentText = _currentText & Messages.jql() & Format(SharedState.HituyoQD(2, 17), Messages.ieo()) & Messages.ihu()
                End If
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

1900:
            ' Kaidate 0 skips the TyokuOHMenseki row. Otherwise the highest column shows jyu().
            If SharedState.Kaidate = 0 Then
                GoTo 1950
            End If

            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyv() row prints TyokuOHMenseki with no bracketed addition, in the same column
            ' pattern as the TyokuBalMenseki row.
            _currentText = Messages.jyv()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                ' With Kaidate 1 only index 1 is printed, and jyu() sits in column 2. A Kaidate
                ' outside 1 and 2 again leaves only the label and unit.
                _currentText = Format(SharedState.TyokuOHMenseki(1), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Format(SharedState.TyokuOHMenseki(1), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Format(SharedState.TyokuOHMenseki(2), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

1950:
            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyw() row is always shown, whatever the value of Kaidate, unlike the two rows
            ' before it.
            _currentText = Messages.jyw()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Format(SharedState.TyokuPochMenseki(1), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TyokuPochMenseki is printed only in column 1; every higher column shows jyu().
            If SharedState.Kaidate = 0 Then
                GoTo 2010
            End If

            _currentText = Messages.jyu()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 2010
            End If

            _currentText = Messages.jyu()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

2010:
            ' Kaidate 0 skips the TyokuHukiMenseki row as well.
            If SharedState.Kaidate = 0 Then
                GoTo 2050
            End If

            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyx() row is shown only for Kaidate other than 0; its first column is jyu()
            ' rather than a value.
            _currentText = Messages.jyx()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' In the TyokuHukiMenseki row, column 1 shows jyu() and values start at index 2 in the
            ' second column.
            If SharedState.Kaidate = 1 Then
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' Both Kaidate branches read TyokuHukiMenseki(2) for the second column, so index 1
                ' is never printed in this row.
                _currentText = Format(SharedState.TyokuHukiMenseki(2), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Format(SharedState.TyokuHukiMenseki(2), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Format(SharedState.TyokuHukiMenseki(3), Messages.ieo()) & Messages.imu()
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

2050:
            ' The TyokuKoryoMenseki row appears only when level 2 or level 3 is nonzero.
            If SharedState.TyokuKoryoMenseki(2) = 0 And SharedState.TyokuKoryoMenseki(3) = 0 Then
                GoTo 2100
            End If

            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jyy() row shows TyokuKoryoMenseki with jyu() in column 1. Column 2 prints index
            ' 2 for Kaidate 1 and 2, column 3 prints index 3 only for Kaidate 2, and index 1 never
            ' appears.
            _currentText = Messages.jyy()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ' With YukamensekiKoryoChk set and TairyokuKeisan above 1, the plain area is
                ' shown. Otherwise it is wrapped in jql() … jyz().
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    _currentText = Format(SharedState.TyokuKoryoMenseki(2), Messages.ieo()) & Messages.imu()
                Else
                    _currentText = Messages.jql() & Format(SharedState.TyokuKoryoMenseki(2), Messages.ieo()) & Messages.jyz()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    ' The same choice between the plain value and the value wrapped in jql() …
                    ' jyz() is made separately for each column, with the same condition each time.
                    _currentText = Format(SharedState.TyokuKoryoMenseki(2), Messages.ieo()) & Messages.imu()
                Else
                    _currentText = Messages.jql() & Format(SharedState.TyokuKoryoMenseki(2), Messages.ieo()) & Messages.jyz()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    _currentText = Format(SharedState.TyokuKoryoMenseki(3), Messages.ieo()) & Messages.imu()
                Else
                    _currentText = Messages.jql() & Format(SharedState.TyokuKoryoMenseki(3), Messages.ieo()) & Messages.jyz()
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

            ' The TyokuKoryoHoseiMenseki row needs YukamensekiKoryoChk set and TairyokuKeisan
            ' other than 1. This matches the condition for the note lines drawn after the table.
            If SharedState.YukamensekiKoryoChk = False Then
                GoTo 2100
            End If
            If SharedState.TairyokuKeisan = 1 Then
                GoTo 2100
            End If

            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jrr() row prints TyokuKoryoHoseiMenseki and is drawn only under the condition
            ' tested just above.
            _currentText = Messages.jrr()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                ' TyokuKoryoHoseiMenseki fills column 1 for Kaidate 1 and columns 1 and 2 for
                ' Kaidate 2, with jyu() in the column after the last value, as in the
                ' TyokuBalMenseki row.
                _currentText = Format(SharedState.TyokuKoryoHoseiMenseki(1), Messages.ieo()) & Messages.imu()
                ' The isd() prefix goes only on positive values; zero prints bare.
                If SharedState.TyokuKoryoHoseiMenseki(1) > 0 Then
                    ' The isd() prefix is added before the Space padding, so it counts in the 10
                    ' characters and the value still aligns on its marker like the unprefixed
                    ' ones.
                    _currentText = Messages.isd() & _currentText
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            ElseIf SharedState.Kaidate = 2 Then
                _currentText = Format(SharedState.TyokuKoryoHoseiMenseki(1), Messages.ieo()) & Messages.imu()
                If SharedState.TyokuKoryoHoseiMenseki(1) > 0 Then
                    _currentText = Messages.isd() & _currentText
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 75 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Format(SharedState.TyokuKoryoHoseiMenseki(2), Messages.ieo()) & Messages.imu()
                If SharedState.TyokuKoryoHoseiMenseki(2) > 0 Then
                    _currentText = Messages.isd() & _currentText
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 120 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                _currentText = Messages.jyu()
                size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
                y3 = SharedState.PLeft + 165 - size.Width
                y4 = _currentY - (size.Height / 2)
                _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
            End If

2100:
            _currentY = _currentY + 3
            p.Width = 0.1
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)

            _currentY = _currentY + 3
            ' The jrw() row is always shown and is the last row of the area table.
            _currentText = Messages.jrw()
            y3 = SharedState.PLeft + 5
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            _currentText = Messages.igg()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 44 - size.Width
            y4 = _currentY - (size.Height / 2)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TyokuSinseiMenseki fills columns 1 to 3 by index, following the same Kaidate chain
            ' as the first rows of the floor table.
            _currentText = Format(SharedState.TyokuSinseiMenseki(1), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 75 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            ' TyokuSinseiMenseki has a value in every filled column, with no jyu() placeholder.
            If SharedState.Kaidate = 0 Then
                GoTo 2200
            End If

            _currentText = Format(SharedState.TyokuSinseiMenseki(2), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 120 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

            If SharedState.Kaidate = 1 Then
                GoTo 2200
            End If

            _currentText = Format(SharedState.TyokuSinseiMenseki(3), Messages.ieo()) & Messages.imu()
            _currentText = Space(10 - Len(_currentText)) & _currentText
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = SharedState.PLeft + 165 - size.Width
            y4 = _currentY - (size.Height / 2)
            _currentText = Strings.Left(_currentText, InStr(_currentText, Messages.imu()) - 1)
            g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

2200:
            ' Closes the area table with the same outline and column dividers as the floor table.
            p.Width = 0.3
            _currentY = _currentY + 3
            g.DrawLine(p, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)

            p.Width = 0.1
            ' The column dividers run from _startY, the area table's top border, so they cross
            ' every row drawn in this table, including the optional ones.
            g.DrawLine(p, CSng(SharedState.PLeft + 45), _startY, CSng(SharedState.PLeft + 45), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 90), _startY, CSng(SharedState.PLeft + 90), _currentY)
            g.DrawLine(p, CSng(SharedState.PLeft + 135), _startY, CSng(SharedState.PLeft + 135), _currentY)

            ' The note sits at PLeft+45, under the first divider, followed by 2 extra units of
            ' spacing. It belongs with the bracketed HituyoQD values added in the rows above.
            If SharedState.TairyokuKeisan = 1 And (SharedState.HituyoQD(1, 17) > 0 Or SharedState.HituyoQD(2, 17) > 0 Or SharedState.HituyoQD(1, 18) > 0 Or SharedState.HituyoQD(2, 18) > 0 Or SharedState.HituyoQD(3, 18) > 0) Then

                ' The condition lists HituyoQD(1, 17), (2, 17) and (1 to 3, 18), the entries that
                ' the bracketed additions above can print; (3, 17) is not among them because no
                ' row prints it.
                _currentY = _currentY + 3
                _currentText = Messages.jza()
                y3 = SharedState.PLeft + 45
                y4 = _currentY - (size.Height / 2)
                g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                ' After the note, _currentY has moved 5 in total: 3 to its centre and 2 beyond it.
                _currentY = _currentY + 2
            End If

            ' With both TyokuKoryoMenseki levels at zero there is nothing left to explain, so the
            ' remaining notes are skipped.
            If SharedState.TyokuKoryoMenseki(2) = 0 And SharedState.TyokuKoryoMenseki(3) = 0 Then
                ' This early exit disposes the same three objects as the normal end, so the area
                ' notes below never run when both TyokuKoryoMenseki levels are zero.
                p.Dispose()
                SolidBrush1.Dispose()
                i_Font.Dispose()
                Exit Sub
            End If
            ' The notes use the same YukamensekiKoryoChk and TairyokuKeisan > 1 condition under
            ' which the plain area was shown above.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                ' Kaidate values other than 1 and 2 print no notes, even when the condition above
                ' holds.
                If SharedState.Kaidate = 1 Then

                    _currentY = _currentY + 3
                    ' The jzb() header sits 3 below the current position at +5, the left label
                    ' position of the tables.
                    _currentText = Messages.jzb()
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                    ' Note lines have no rules between them, so they advance 3.5 per line instead
                    ' of the table's 3 + 3.
                    _currentY = _currentY + 3.5
                    ' Prints SumKoryoMenseki(2), both HituyoTAK values and the remainder
                    ' SumKoryoMenseki(2) × (1 − HituyoTAK(2) / HituyoTAK(1)). For 20, 0.3 and 0.5
                    ' that is 20 × (1 − 0.6) = 8. The HituyoTAK values are concatenated without a
                    ' format string, so they print in their default text form.
                    _currentText = Messages.qik() & Format(SharedState.SumKoryoMenseki(2), Messages.jqt()) & Messages.jzc() & SharedState.HituyoTAK(2) & Messages.iky() & SharedState.HituyoTAK(1) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(2) * (1 - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1)), Messages.jqt())
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                ElseIf SharedState.Kaidate = 2 Then

                    _currentY = _currentY + 3
                    _currentText = Messages.jzb()
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                    _currentY = _currentY + 3.5
                    ' Kaidate 2 prints two lines: jze() for level 2 against level 1, then jzf()
                    ' for level 3 against level 2. Kaidate 1 uses the qik() prefix for its single
                    ' line instead.
                    _currentText = Messages.jze() & Format(SharedState.SumKoryoMenseki(2), Messages.jqt()) & Messages.jzc() & SharedState.HituyoTAK(2) & Messages.iky() & SharedState.HituyoTAK(1) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(2) * (1 - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1)), Messages.jqt())
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)
                    _currentY = _currentY + 3.5
                    ' Same form for the upper level, measured against the level below. For 30, 0.2
                    ' and 0.4 that is 30 × (1 − 0.5) = 15.
                    _currentText = Messages.jzf() & Format(SharedState.SumKoryoMenseki(3), Messages.jqt()) & Messages.jzc() & SharedState.HituyoTAK(3) & Messages.iky() & SharedState.HituyoTAK(2) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(3) * (1 - SharedState.HituyoTAK(3) / SharedState.HituyoTAK(2)), Messages.jqt())
                    y3 = SharedState.PLeft + 5
                    y4 = _currentY - (size.Height / 2)
                    g.DrawString(_currentText, i_Font, Brushes.Black, y3, y4)

                End If
            End If

            ' The same three objects are disposed here as on the other exits. Exit Sub keeps the
            ' normal path from falling into err_ below, which would otherwise draw the stamp over
            ' every finished page.
            p.Dispose()
            SolidBrush1.Dispose()
            i_Font.Dispose()
            Exit Sub

' Any runtime error above lands here. Whatever was already drawn stays on the page, and a 72-point
' bold silver iqx() stamp is drawn over it. Its centre sits at x 105 and y PTop+140; x is not
' offset by PLeft as the table is.
err_:
            ' Visual Basic enters the handler with the error still active, so a failure inside it,
            ' for example from the Font call, is not caught here again and reaches the caller.
            fs = 72
            i_Font.Dispose()
            ' The stamp uses the ә() family in bold at 72 points, not InsatuFont, so its look does
            ' not depend on the configured print font.
            i_Font = New System.Drawing.Font(Messages.ә(), fs, System.Drawing.FontStyle.Bold)

            _currentText = Messages.iqx()
            size = g.MeasureString(_currentText, i_Font, 5000, StrFormat)
            y3 = 105 - (size.Width / 2)
            y4 = SharedState.PTop + 140 - (size.Height / 2)
            ' Silver is used so the tables drawn before the failure stay readable under the stamp.
            g.DrawString(_currentText, i_Font, Brushes.Silver, y3, y4)
            p.Dispose()
            SolidBrush1.Dispose()
            i_Font.Dispose()

        End Sub

    End Class
End Namespace
