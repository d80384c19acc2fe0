Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Writes one table page into the file open as _fileNumber, drawn top to bottom: a title, a
    ''' subtitle, two heading lines, twenty table rows from SharedState.KabeYoso rows 20 to 39, then
    ''' the grid lines. Every horizontal position is an offset from _baseValue. Every vertical
    ''' position comes from _baseX, which this method only lowers, so the caller must set both and
    ''' open the file first. On return _baseX holds the bottom of the table, _rateValue its top, euw
    ''' is 250 and _labelText is 0.8.
    ''' </summary>
    Private Sub WriteWallSpecPage2()
        ' Larr counts rows 0 to 19 and reads KabeYoso rows 20 to 39.
        Dim Larr As Integer = 0
        ' buff holds the text of whichever label is being written. Each label assigns it before
        ' writing, except the subtitle: when TaiShindan is neither 1 nor 2 it keeps this empty
        ' value, and an empty text label is still written.
        Dim buff As String = ""
        ' euw is written after obx for each label and also serves as the per-character width in
        ' the centring formulas. The two-line cells lower it to 180 for a time.
        euw = 250
        ' Every non-type-1 centring formula scales the text width by this factor, and so does the
        ' title position below.
        _labelText = 0.8
        ' Each label is written as WriteHeaderBlock, then obv with the horizontal position, obw
        ' with _baseX, obx with euw, and obz with the text, then WriteFooterBlock. New labels
        ' should keep this order.
        WriteHeaderBlock()
        PrintLine(_fileNumber, Messages.obv)
        ' Only a DxfCADType of exactly 1 takes the fixed offset. Every other value, including 0,
        ' takes the scaled formula, and the same split is used by every centring formula in the
        ' method.
        If SharedState.DxfCADType = 1 Then
            PrintLine(_fileNumber, _baseValue + 7600.0)
        Else
            ' With _labelText = 0.8 this is (18000 - 2240) / 2 = 7880 past _baseValue, while
            ' DxfCADType 1 uses a fixed 7600.
            PrintLine(_fileNumber, _baseValue + (18000 - (2800 * _labelText)) / 2)
        End If
        PrintLine(_fileNumber, Messages.obw)
        ' The title sits 400 below the incoming _baseX, but _baseX itself only drops 300
        ' afterwards. The subtitle's extra 500 keeps the two apart: title at _baseX - 400,
        ' subtitle at (_baseX - 300) - 500 = _baseX - 800.
        PrintLine(_fileNumber, _baseX - 400)
        PrintLine(_fileNumber, Messages.obx)
        ' Unlike every other label in this method, the title writes Messages.oby after obx instead
        ' of the euw value, then Messages.ocl as its text. Changing euw therefore does not change
        ' the title.
        PrintLine(_fileNumber, Messages.oby)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, Messages.ocl)
        WriteFooterBlock()
        ' _baseX only decreases, so each later line of the sheet lies below the previous one.
        _baseX = _baseX - 300
        ' TaiShindan 1 or 2 picks the subtitle. The headings and values at 17000 and 17300 appear
        ' only for 2.
        If SharedState.TaiShindan = 1 Then
            buff = Messages.iyc
        End If
        ' The two tests are independent. TaiShindan 1 leaves iyc and TaiShindan 2 leaves iyd, and
        ' any other value leaves buff empty.
        If SharedState.TaiShindan = 2 Then
            buff = Messages.iyd
        End If
        WriteHeaderBlock()
        PrintLine(_fileNumber, Messages.obv)
        ' The subtitle starts at a fixed 11000 past _baseValue with no centring, so a longer
        ' subtitle grows only to the right.
        PrintLine(_fileNumber, _baseValue + 11000)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX - 500)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        ' This leaves 600 between the subtitle line and the top of the table, which is recorded
        ' next.
        _baseX = _baseX - 600
        ' Keeps the vertical position of the table top. The vertical grid lines at the end run
        ' from here down to the final _baseX, so this must be set before the rows move _baseX
        ' down.
        _rateValue = _baseX
        ' WriteTitleBlockA is called once, at the table top. _baseX then drops by euy to the first
        ' heading line, so the headings and all rows are measured from this point.
        WriteTitleBlockA()
        _baseX = _baseX - euy
        ' The first heading line puts every label on the same _baseX, each centred on its own x:
        ' 750, 2250, 8000, 15000 and, for TaiShindan 2, 17000. These fall inside the columns
        ' bounded by the vertical lines drawn at the end, at 0, 1500, 3000, 14000, 16000 and
        ' 18100.
        WriteHeaderBlock()
        buff = Messages.ins
        PrintLine(_fileNumber, Messages.obv)
        If SharedState.DxfCADType = 1 Then
            ' Centres the text on a column centre: x = centre - Len * euw / 2. Example: 6
            ' characters at centre 750 give 750 - 750 = 0 for DxfCADType 1, and 750 - 600 = 150
            ' with the 0.8 factor.
            PrintLine(_fileNumber, (_baseValue + 750) - (Len(buff) * euw) / 2)
        Else
            PrintLine(_fileNumber, (_baseValue + 750) - (Len(buff) * euw * _labelText) / 2)
        End If
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        WriteHeaderBlock()
        buff = Messages.jtb
        PrintLine(_fileNumber, Messages.obv)
        If SharedState.DxfCADType = 1 Then
            ' Centred on 2250, the middle of the 1500 to 3000 column. Example: a 4-character text
            ' gives 2250 - 4 * 250 / 2 = 1750 for DxfCADType 1, and 2250 - 4 * 250 * 0.8 / 2 =
            ' 1850 otherwise.
            PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw) / 2)
        Else
            PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw * _labelText) / 2)
        End If
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        WriteHeaderBlock()
        buff = Messages.jtc
        PrintLine(_fileNumber, Messages.obv)
        If SharedState.DxfCADType = 1 Then
            ' This heading is centred on 8000 in the wide 3000 to 14000 column. The row texts
            ' under it are not centred but start at a fixed 3500.
            PrintLine(_fileNumber, (_baseValue + 8000) - (Len(buff) * euw) / 2)
        Else
            PrintLine(_fileNumber, (_baseValue + 8000) - (Len(buff) * euw * _labelText) / 2)
        End If
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        WriteHeaderBlock()
        buff = Messages.jpy
        PrintLine(_fileNumber, Messages.obv)
        If SharedState.DxfCADType = 1 Then
            ' The heading is centred on 15000, while the padded data values below it are centred
            ' on 15300, so the numbers sit slightly right of the heading.
            PrintLine(_fileNumber, (_baseValue + 15000) - (Len(buff) * euw) / 2)
        Else
            PrintLine(_fileNumber, (_baseValue + 15000) - (Len(buff) * euw * _labelText) / 2)
        End If
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        ' This heading sits over the 16000 to 18100 column, which only TaiShindan 2 fills.
        If SharedState.TaiShindan = 2 Then
            WriteHeaderBlock()
            buff = Messages.jss
            PrintLine(_fileNumber, Messages.obv)
            If SharedState.DxfCADType = 1 Then
                PrintLine(_fileNumber, (_baseValue + 17000) - (Len(buff) * euw) / 2)
            Else
                PrintLine(_fileNumber, (_baseValue + 17000) - (Len(buff) * euw * _labelText) / 2)
            End If
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, euw)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, buff)
            WriteFooterBlock()
        End If

        ' The second heading line sits 300 below the first. The first table row then starts a
        ' further euz below it, at the top of the loop.
        _baseX = _baseX - 300
        WriteHeaderBlock()
        buff = Messages.jmw
        ' Example of the quarter rule: an 8-character text at DxfCADType 1 starts at 15000 - 8 *
        ' 250 / 4 = 14500, where a centred one would start at 14000.
        PrintLine(_fileNumber, Messages.obv)
        If SharedState.DxfCADType = 1 Then
            ' Only a quarter of the text width is subtracted here, so this heading starts nearer
            ' the centre than a centred one would.
            PrintLine(_fileNumber, (_baseValue + 15000) - (Len(buff) * euw) / 4)
        Else
            PrintLine(_fileNumber, (_baseValue + 15000) - (Len(buff) * euw * _labelText) / 4)
        End If
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, buff)
        WriteFooterBlock()
        ' This second heading for the right-hand column follows the same TaiShindan 2 rule as jss
        ' above. For other values both heading lines leave that column empty.
        If SharedState.TaiShindan = 2 Then
            WriteHeaderBlock()
            buff = Messages.jmx
            PrintLine(_fileNumber, Messages.obv)
            If SharedState.DxfCADType = 1 Then
                PrintLine(_fileNumber, (_baseValue + 17000) - (Len(buff) * euw) / 4)
            Else
                PrintLine(_fileNumber, (_baseValue + 17000) - (Len(buff) * euw * _labelText) / 4)
            End If
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, euw)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, buff)
            WriteFooterBlock()
        End If

        ' The body runs before the test, so the loop covers exactly Larr 0 to 19, twenty rows.
        Larr = 0
        ' Each pass draws one table row in four text lines. The steps are: euz down, then
        ' WriteTitleBlockB, then 400 to line one, 400 to line two, 400 to line three, euz to the
        ' row separator and euy to line four. Over the steps written here a row therefore takes 2
        ' * euz + euy + 1200, whatever its data.
        Do
            _baseX = _baseX - euz
            ' WriteTitleBlockB is called for every row, including rows whose column 6 is not
            ' positive and that get no text.
            WriteTitleBlockB()
            _baseX = _baseX - 400
            ' A column 6 value of zero or non-numeric text (Val gives 0) leaves the row's text
            ' out. The _baseX steps and the separator line still run, so every row keeps the same
            ' height.
            If Val(SharedState.KabeYoso(Larr + 20, 6)) > 0 Then
                ' Line one of a filled row holds: the jns label at 2250, the column 0 text at
                ' 3500, column 3 at 15300 when positive, and for TaiShindan 2 column 8 at 17300
                ' when positive.
                buff = Messages.jns
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                If SharedState.DxfCADType = 1 Then
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw) / 2)
                Else
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw * _labelText) / 2)
                End If
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                ' Column 0 is printed as stored, with no Val or Format. Any text, empty included,
                ' is written as a label.
                buff = SharedState.KabeYoso(Larr + 20, 0)
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                ' Material names are placed at a fixed x without centring, so they start on the
                ' same left edge.
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                If Val(SharedState.KabeYoso(Larr + 20, 3)) > 0 Then
                    ' Format applies the ieo pattern to the stored column 3 value. The padding
                    ' that follows counts the characters of that formatted result.
                    buff = Format(SharedState.KabeYoso(Larr + 20, 3), Messages.ieo)
                    ' Left-padding to 10 characters makes Len(buff) always 10, so the x below is
                    ' the same for every row and the numbers line up on the right. For DxfCADType
                    ' 1 the x is 15300 - 10 * 250 / 2 = 14050 past _baseValue, and otherwise 15300
                    ' - 1000 = 14300. Space raises an error for a negative count, so the formatted
                    ' value must not exceed 10 characters.
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
                ' The column 8 value fills the extra right-hand column that exists only for
                ' TaiShindan 2.
                If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(Larr + 20, 8)) > 0 Then
                    ' Column 8 is padded but not passed through Format, so its characters appear
                    ' as stored. It is still limited to 10 characters by the Space call.
                    buff = SharedState.KabeYoso(Larr + 20, 8)
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
            End If

            ' This step happens whether or not the row has data, so empty rows take the same
            ' space.
            _baseX = _baseX - 400
            ' Line two of a filled row holds: the row label chosen by Larr, the jph label, the
            ' column 1 text, and then the column 4 and column 9 values. Their layout depends on
            ' TaiShindan and column 12. Each Larr from 0 to 19 has its own message, iur through
            ' ivk. A larger Larr would match none, and buff would keep the text last assigned on
            ' line one.
            If Val(SharedState.KabeYoso(Larr + 20, 6)) > 0 Then
                ' Larr is always 0 to 19 here, so exactly one label is picked.
                If Larr = 0 Then
                    buff = Messages.iur
                End If
                If Larr = 1 Then
                    buff = Messages.ius
                End If
                If Larr = 2 Then
                    buff = Messages.iut
                End If
                If Larr = 3 Then
                    buff = Messages.iuu
                End If
                If Larr = 4 Then
                    buff = Messages.iuv
                End If
                If Larr = 5 Then
                    buff = Messages.iuw
                End If
                If Larr = 6 Then
                    buff = Messages.iux
                End If
                If Larr = 7 Then
                    buff = Messages.iuy
                End If
                If Larr = 8 Then
                    buff = Messages.iuz
                End If
                If Larr = 9 Then
                    buff = Messages.iva
                End If
                If Larr = 10 Then
                    buff = Messages.ivb
                End If
                If Larr = 11 Then
                    buff = Messages.ivc
                End If
                If Larr = 12 Then
                    buff = Messages.ivd
                End If
                If Larr = 13 Then
                    buff = Messages.ive
                End If
                If Larr = 14 Then
                    buff = Messages.ivf
                End If
                If Larr = 15 Then
                    buff = Messages.ivg
                End If
                If Larr = 16 Then
                    buff = Messages.ivh
                End If
                If Larr = 17 Then
                    buff = Messages.ivi
                End If
                If Larr = 18 Then
                    buff = Messages.ivj
                End If
                If Larr = 19 Then
                    buff = Messages.ivk
                End If
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                If SharedState.DxfCADType = 1 Then
                    ' The row label is centred on 750 in the first column. The row separators
                    ' start at 1500 and leave that column open, so the label is not cut off from
                    ' the rest of the row group.
                    PrintLine(_fileNumber, (_baseValue + 750) - (Len(buff) * euw) / 2)
                Else
                    PrintLine(_fileNumber, (_baseValue + 750) - (Len(buff) * euw * _labelText) / 2)
                End If
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                ' The jph label is centred on 2250 in the same way as the jns and jjw labels on
                ' the other lines of the row.
                buff = Messages.jph
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                If SharedState.DxfCADType = 1 Then
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw) / 2)
                Else
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw * _labelText) / 2)
                End If
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                ' This column 1 text is also searched for the markers that pick the base in the
                ' adjusted values.
                buff = SharedState.KabeYoso(Larr + 20, 1)
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                ' Like column 0 and column 2, the column 1 text starts at the fixed 3500, 500
                ' inside the 3000 column line.
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                ' TaiShindan 1 prints the column 4 value alone. Other values of TaiShindan go to
                ' the branches below.
                If SharedState.TaiShindan = 1 Then
                    ' Under TaiShindan 1 column 9 is never printed on this line, consistent with
                    ' the missing 17000 headings. Column 4 goes on _baseX itself with no two-line
                    ' offset.
                    If Val(SharedState.KabeYoso(Larr + 20, 4)) > 0 Then
                        buff = Format(SharedState.KabeYoso(Larr + 20, 4), Messages.ieo)
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                ElseIf SharedState.KabeYoso(Larr + 20, 12) = 1 Or SharedState.KabeYoso(Larr + 20, 12) = 2 Or SharedState.KabeYoso(Larr + 20, 12) = 3 Then
                    ' A smaller euw fits two stacked lines into one row: one at _baseX + 160 and
                    ' one at _baseX - 110. euw is set back to 250 at the end of this branch and in
                    ' the Else branch. Any new path out of this branch must also restore it, or
                    ' later rows draw at 180.
                    euw = 180
                    ' The three tests are separate, but only one can match, because this branch is
                    ' entered only for 1, 2 or 3.
                    If SharedState.KabeYoso(Larr + 20, 12) = 1 Then
                        buff = Messages.jtd
                    End If
                    If SharedState.KabeYoso(Larr + 20, 12) = 2 Then
                        buff = Messages.jte
                    End If
                    If SharedState.KabeYoso(Larr + 20, 12) = 3 Then
                        buff = Messages.jtf
                    End If
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    ' The column 12 text starts at a fixed 11500, inside the wide text column, so
                    ' it sits left of the value column at 14000 without being centred.
                    PrintLine(_fileNumber, _baseValue + 11500)
                    PrintLine(_fileNumber, Messages.obw)
                    ' The upper line of the pair. The matching lower line uses _baseX - 110.
                    PrintLine(_fileNumber, _baseX + 160)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                    ' The column 7 factor printed here is the same factor applied in the adjusted
                    ' values below.
                    buff = Messages.jtg & Format(SharedState.KabeYoso(Larr + 20, 7), Messages.idb)
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    PrintLine(_fileNumber, _baseValue + 11500)
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX - 110)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                    If Val(SharedState.KabeYoso(Larr + 20, 4)) > 0 Then
                        ' The upper line of the value column shows the stored column 4 value after
                        ' the jql prefix. The adjusted value computed below goes on the lower line
                        ' at the same x.
                        buff = Messages.jql & Format(SharedState.KabeYoso(Larr + 20, 4), Messages.ieo)
                        ' The prefix counts toward the 10 characters, so a long prefix plus value
                        ' leaves no room for padding.
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX + 160)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        ' The suffix is added after the x was written, so it extends to the right
                        ' and does not move the aligned value.
                        buff = buff & Messages.ihu
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                        ' The first marker found in the column 1 text picks the base, so text
                        ' holding two markers uses the earlier branch. Text with no marker falls
                        ' to the plain product below.
                        If InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jth) > 0 Then
                            ' The part of the column 4 value above a fixed base (2.4 here, 2.8,
                            ' 3.5 or 3.9 below) is scaled by the column 7 factor and the base is
                            ' added back. Fix(x * 100 + 0.01) / 100 cuts the result to two
                            ' decimals, and the 0.01 stops a product such as 287.99999 from
                            ' dropping to 2.87. Example: 3.0 with factor 0.8 gives 0.6 * 0.8 + 2.4
                            ' = 2.88, so 288.01 is cut to 288 and 2.88 is printed.
                            buff = Format(Fix(((Val(SharedState.KabeYoso(Larr + 20, 4)) - 2.4) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 2.4) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jti) > 0 Then
                            ' For the jti marker the base is 2.8. Example: 3.2 with factor 0.5
                            ' gives 0.4 * 0.5 + 2.8 = 3.0, so 300.01 is cut to 300 and 3.0 is
                            ' formatted with ieo.
                            buff = Format(Fix(((Val(SharedState.KabeYoso(Larr + 20, 4)) - 2.8) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 2.8) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jtj) > 0 Then
                            ' For the jtj marker the base is 3.5. Example: 4.0 with factor 0.6
                            ' gives 0.5 * 0.6 + 3.5 = 3.8, so 380.01 is cut to 380.
                            buff = Format(Fix(((Val(SharedState.KabeYoso(Larr + 20, 4)) - 3.5) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 3.5) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jtk) > 0 Then
                            ' For the jtk marker the base is 3.9, and the same cut to two decimals
                            ' applies.
                            buff = Format(Fix(((Val(SharedState.KabeYoso(Larr + 20, 4)) - 3.9) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 3.9) * 100 + 0.01) / 100, Messages.ieo)
                        Else
                            ' With no marker the whole column 4 value is scaled. Example: 2.5 with
                            ' factor 0.9 gives 2.25, and 225.01 is cut to 225, giving 2.25.
                            buff = Format(Fix(Val(SharedState.KabeYoso(Larr + 20, 4)) * Val(SharedState.KabeYoso(Larr + 20, 7)) * 100 + 0.01) / 100, Messages.ieo)
                        End If
                        ' The adjusted value is padded to the same 10 characters as the raw one
                        ' above it. At euw 180 this gives 15300 - 10 * 180 / 2 = 14400 for
                        ' DxfCADType 1, and 15300 - 720 = 14580 otherwise.
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX - 110)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                    ' Column 9 is printed here without a TaiShindan test, unlike columns 8, 10 and
                    ' 11, which require TaiShindan 2. Any TaiShindan other than 1 that reaches
                    ' this branch still fills the right-hand column.
                    If Val(SharedState.KabeYoso(Larr + 20, 9)) > 0 Then
                        ' Column 9 is joined to the jql prefix as stored, with no Format call, and
                        ' the prefix counts toward the 10-character padding.
                        buff = Messages.jql & SharedState.KabeYoso(Larr + 20, 9)
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX + 160)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        buff = buff & Messages.ihu
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                        ' The same four markers are searched in the same order as for column 4, so
                        ' a row's column 4 and column 9 values always use matching bases.
                        If InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jth) > 0 Then
                            ' This uses the same rule as the decimal case on a whole-number scale.
                            ' The base is subtracted, the rest is scaled by column 7, and the base
                            ' plus 0.01 is added back before Fix. Example: 600 with factor 0.5
                            ' gives 120 * 0.5 + 480.01 = 540.01, printed as 540. The numeric
                            ' result is converted to text on assignment.
                            buff = Fix((Val(SharedState.KabeYoso(Larr + 20, 9)) - 480) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 480.01)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jti) > 0 Then
                            ' For the jti marker the whole-number base is 560. Example: 700 with
                            ' factor 0.5 gives 140 * 0.5 + 560.01 = 630.01, printed as 630.
                            buff = Fix((Val(SharedState.KabeYoso(Larr + 20, 9)) - 560) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 560.01)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jtj) > 0 Then
                            ' For the jtj marker the base is 680. Example: 800 with factor 0.5
                            ' gives 60 + 680.01, printed as 740.
                            buff = Fix((Val(SharedState.KabeYoso(Larr + 20, 9)) - 680) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 680.01)
                        ElseIf InStr(SharedState.KabeYoso(Larr + 20, 1), Messages.jtk) > 0 Then
                            ' For the jtk marker the base is 750.
                            buff = Fix((Val(SharedState.KabeYoso(Larr + 20, 9)) - 750) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 750.01)
                        Else
                            ' With no marker the whole value is scaled, and the 0.01 only guards
                            ' the truncation.
                            buff = Fix(Val(SharedState.KabeYoso(Larr + 20, 9)) * Val(SharedState.KabeYoso(Larr + 20, 7)) + 0.01)
                        End If
                        ' Len here counts the digits of the converted Fix result, so a four-digit
                        ' result gets six leading spaces.
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX - 110)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                    ' Restores the width used by every later label.
                    euw = 250
                Else
                    ' In the single-line layout both values go on _baseX itself, with no +160 or
                    ' -110 offsets. The euw reset here keeps the width at 250 for this row's
                    ' labels.
                    euw = 250
                    If Val(SharedState.KabeYoso(Larr + 20, 4)) > 0 Then
                        ' Column 4 is printed formatted with ieo and without adjustment. Column 7
                        ' is not used on this path.
                        buff = Format(SharedState.KabeYoso(Larr + 20, 4), Messages.ieo)
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                    If Val(SharedState.KabeYoso(Larr + 20, 9)) > 0 Then
                        ' Column 9 is printed as stored. The ihu suffix is added only after the x
                        ' was written, so it trails to the right of the aligned digits, as in the
                        ' two-line branch.
                        buff = SharedState.KabeYoso(Larr + 20, 9)
                        buff = Space(10 - Len(buff)) + buff
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.DxfCADType = 1 Then
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                        Else
                            PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        buff = buff & Messages.ihu
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                End If

            End If

            ' Line three of the row lies another 400 down. This step also runs for empty rows.
            _baseX = _baseX - 400

            If Val(SharedState.KabeYoso(Larr + 20, 6)) > 0 Then
                ' Line three holds: the jjw label at 2250, the column 2 text at 3500, column 5 at
                ' 15300 when positive, and for TaiShindan 2 column 10 at 17300 when positive.
                buff = Messages.jjw
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                If SharedState.DxfCADType = 1 Then
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw) / 2)
                Else
                    PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw * _labelText) / 2)
                End If
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                buff = SharedState.KabeYoso(Larr + 20, 2)
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv)
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz)
                PrintLine(_fileNumber, buff)
                WriteFooterBlock()
                If Val(SharedState.KabeYoso(Larr + 20, 5)) > 0 Then
                    ' Column 5 uses the same ieo pattern and 10-character padding as the other
                    ' values centred on 15300. Example: at DxfCADType 1 the padded text starts at
                    ' 15300 - 1250 = 14050.
                    buff = Format(SharedState.KabeYoso(Larr + 20, 5), Messages.ieo)
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
                If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(Larr + 20, 10)) > 0 Then
                    buff = SharedState.KabeYoso(Larr + 20, 10)
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        ' At DxfCADType 1 a 10-character value starts at 17300 - 1250 = 16050,
                        ' just inside the 16000 line. Otherwise it starts at 17300 - 1000 = 16300.
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
            End If

            ' The row separator is drawn euz below line three, after all three text lines of this
            ' row.
            _baseX = _baseX - euz
            ' The row separator spans 1500 to 18100, leaving the first column open so it reads as
            ' one cell over the row group.
            PrintLine(_fileNumber, Messages.ocb)
            PrintLine(_fileNumber, Messages.occ)
            ' Each line record is written in this order: ocb, occ, hrj, ocd, oce, ocf, then ocg or
            ' ock, then the start point after obv and obw, then the end point after och and oci,
            ' then ocj. Here both ends share _baseX, so the separator is horizontal.
            PrintLine(_fileNumber, Messages.hrj)
            PrintLine(_fileNumber, Messages.ocd)
            PrintLine(_fileNumber, Messages.oce)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.ocg)
            PrintLine(_fileNumber, Messages.obv)
            PrintLine(_fileNumber, _baseValue + 1500)
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.och)
            PrintLine(_fileNumber, _baseValue + 18100)
            PrintLine(_fileNumber, Messages.oci)
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.ocj)
            ' Line four is written euy below the separator just drawn. The next row then starts
            ' euz further down at the top of the loop.
            _baseX = _baseX - euy
            ' Line four holds: the joe label, an optional column 16 detail with its column 17
            ' suffix, column 6 at 15300, and for TaiShindan 2 column 11 at 17300.
            If Val(SharedState.KabeYoso(Larr + 20, 6)) > 0 Then
                buff = Messages.joe
                ' When KanaKeisanCHK is 0 the label is centred at 2250 and no detail line is
                ' added. Otherwise it is centred at 13250 and the column 16 value with its column
                ' 17 suffix is printed at 3500.
                If SharedState.KanaKeisanCHK = 0 Then
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 2250) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                Else
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 13250) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 13250) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                    ' Column 16 is compared with 0 directly rather than through Val, unlike the
                    ' other columns in this method.
                    If SharedState.KabeYoso(Larr + 20, 16) > 0 Then
                        ' The detail text starts with ocm and then column 16 formatted with ieo.
                        ' Any column 17 suffix is appended after it.
                        buff = Messages.ocm & Format(SharedState.KabeYoso(Larr + 20, 16), Messages.ieo)
                        ' Column 17 values of 1, 3, 4, 6, 7 and 9 add a suffix. A value of 0 or
                        ' any other value adds none.
                        If SharedState.KabeYoso(Larr + 20, 17) = 0 Then
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 1 Then
                            buff = buff & Messages.ocn
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 3 Then
                            buff = buff & Messages.oco
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 4 Then
                            buff = buff & Messages.ocp
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 6 Then
                            buff = buff & Messages.ocq
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 7 Then
                            buff = buff & Messages.ocr
                        ElseIf SharedState.KabeYoso(Larr + 20, 17) = 9 Then
                            buff = buff & Messages.ocs
                        End If
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv)
                        ' The detail text starts at the fixed 3500 like the other row texts. Only
                        ' the joe label moves, to 13250, when KanaKeisanCHK is not 0.
                        PrintLine(_fileNumber, _baseValue + 3500)
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx)
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz)
                        PrintLine(_fileNumber, buff)
                        WriteFooterBlock()
                    End If
                End If
                If Val(SharedState.KabeYoso(Larr + 20, 6)) > 0 Then
                    ' Column 6 is the same value that decides whether the row gets any text. It is
                    ' printed here, formatted with ieo and padded to 10 characters at 15300.
                    buff = Format(SharedState.KabeYoso(Larr + 20, 6), Messages.ieo)
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 15300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
                If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(Larr + 20, 11)) > 0 Then
                    ' Column 11 is padded as stored, without Format, in the same way as columns 8
                    ' and 10 in this column.
                    buff = SharedState.KabeYoso(Larr + 20, 11)
                    buff = Space(10 - Len(buff)) + buff
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv)
                    If SharedState.DxfCADType = 1 Then
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw) / 2)
                    Else
                        PrintLine(_fileNumber, (_baseValue + 17300) - (Len(buff) * euw * _labelText) / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx)
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz)
                    PrintLine(_fileNumber, buff)
                    WriteFooterBlock()
                End If
            End If

            ' Larr moves to the next KabeYoso row. After row 19, the twentieth row (index 39), the
            ' loop ends.
            Larr = Larr + 1
        Loop Until Larr > 19
        ' The closing line spans the full width from _baseValue to 18100.
        _baseX = _baseX - euz
        ' Like the row separators, the closing line is a horizontal line record. It starts at
        ' _baseValue rather than 1500, so it also closes the first column that the separators
        ' leave open.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ock)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' Vertical lines at 0, 1500, 3000, 14000, 16000 and 18100 past _baseValue run from
        ' _rateValue to the final _baseX. The outer two use ock like the closing line, and the
        ' inner ones use ocg like the row separators.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ock)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' The line at 1500 separates the row labels centred on 750 from the labels centred on
        ' 2250.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 1500)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 1500)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' The line at 3000 is the left edge of the wide text column. The row texts start 500
        ' inside it, at 3500.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 3000)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 3000)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' The line at 14000 is the left edge of the value column. At DxfCADType 1 a 10-character
        ' value at euw 250 starts at 14050, 50 inside it.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 14000)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 14000)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' The line at 16000 is the left edge of the right-hand column. It is drawn for every
        ' TaiShindan value, so under TaiShindan 1 that column stays empty.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 16000)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 16000)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
        ' The line at 18100 is the right outer border. Like the left border and the closing line
        ' it uses ock, and it meets the right ends of every separator and of the closing line.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ock)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj)
    End Sub
End Class
End Namespace
