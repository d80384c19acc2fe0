Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    ''' <summary>
    ''' Rebuilds the list from scratch. The Clear on the next line drops the rows of any earlier
    ''' call, so calling it again after the tables change shows only current data and never
    ''' duplicates rows. The six table blocks below follow the same steps. They differ only in the
    ''' table read, the count slot, the prefix message, and how columns 0 and 8 are ordered and
    ''' transformed. A format change made in one block has to be repeated in the other five if rows
    ''' from different floors and axes are to stay comparable.
    ''' </summary>
    Private Sub PopulateResultList()
        ListBox4.Items.Clear()


        ' i is the 1-based row index reused by every loop below. Each loop starts at 1, so row 0
        ' of each table is never read by this method.
        Dim i As Integer

        ' The chosen Case decides every table name and count slot used afterwards. Any value other
        ' than 1 or 2, such as 0, 3 or -1, falls to Case Else and shows the ...Data1 tables. For
        ' example, FloorDisplay = 7 lists exactly what FloorDisplay = 0 lists.
        Select Case StructuralCalc.SharedState.FloorDisplay
            ' Floor value 1 reads the ...Data2X and ...Data2Y tables and slot 2 of both count
            ' arrays.
            Case 1
                ' The empty Then branch turns this into an inverted guard: the loop runs only when
                ' KabeMaisuDataX(2) is non-zero. A negative count passes the guard, but a For loop
                ' from 1 to a value below 1 runs no iterations, so nothing is added in that case
                ' either.
                If StructuralCalc.SharedState.KabeMaisuDataX(2) = 0 Then
                Else
                    '壁データ数だけ繰り返し
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataX(2)

                        ' Column 12 must be exactly 0 for the row to be considered. Any other
                        ' value, positive or negative, drops the row silently, without touching
                        ' _currentCode.
                        If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 12) = 0 Then
                            ' First part of the inclusion test: if column 31 times 1000, divided
                            ' by column 2, is above 3.5, the row passes at once. Example: column
                            ' 31 = 15 and column 2 = 3640 give 15000 / 3640 ≈ 4.12, which passes.
                            ' Column 31 = 10 gives ≈ 2.75, so that row falls through to the next
                            ' test. Here the multiplication comes before the division, while the
                            ' labelling test further down divides first; the two orders agree
                            ' apart from floating-point rounding.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 2) > 3.5 Then
                            Else
                                ' Second part of the inclusion test: a row at or below the 3.5
                                ' ratio stays only if column 32 or column 33 is greater than zero.
                                ' OrElse skips reading column 33 once column 32 is positive. Zero
                                ' or negative values in both columns send the row to Continue For.
                                If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 33) > 0 Then
                                Else
                                    ' Continue For moves to the next i before _currentCode is
                                    ' reassigned, so a skipped row leaves the field holding the
                                    ' previous listed row's text.
                                    Continue For
                                End If
                            End If

                            ' Each row starts from a prefix by assignment, not by appending, and
                            ' this is what discards the previous row's text. The floor-1 X rows
                            ' use Messages.lvp(). Each of the other five blocks uses a different
                            ' prefix method, so the prefix is the only part of a row's text that
                            ' shows which table it came from.
                            _currentCode = StructuralCalc.Messages.lvp()
                            ' In VB, & binds more loosely than + and -, so the arithmetic runs
                            ' before the join. The value is 400 - (column 8 / 1000 + 200), which
                            ' equals 200 - column 8 / 1000. Example: column 8 = 250000 gives 250,
                            ' plus 200 is 450, and 400 - 450 = -50. & turns the number into text
                            ' using the current culture, and Messages.ilj() then closes the field.
                            _currentCode = _currentCode & 400 - (StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 8) / 1000 + 200) & StructuralCalc.Messages.ilj()
                            ' The second coordinate is column 0 divided by 1000 with no offset;
                            ' for example, 3640 becomes 3.64. X rows place it after the
                            ' transformed column 8, whereas Y rows put column 0 first.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 0) / 1000 & StructuralCalc.Messages.ilj()

                            ' Column 1 is matched against the integers 1 to 40, each tied to one
                            ' Messages method. The 40 If lines are independent, but all test the
                            ' same value, so at most one of them appends. A value of 0, one above
                            ' 40, or a fraction such as 2.5 matches none and adds nothing, so the
                            ' next text follows the coordinate separator directly. Value 14 maps
                            ' to qib(), so the pairing has to be read line by line rather than
                            ' from the method names.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' Columns 16, 13 and 18 are appended in that order with nothing
                            ' between them. Str writes a leading space for non-negative numbers
                            ' and a leading minus for negatives, and always uses a period as the
                            ' decimal point; Trim removes the space. Example: 2, 1 and 0 become
                            ' "210". A value wider than one digit shifts the ones after it: 12, 3
                            ' and 0 give "1230", the same text as 1, 23 and 0.
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 18)))

                            ' The column 22 label is added only when column 22 differs from the
                            ' shared KisoBunRui value. Among differing values, only 1, 2 and 3
                            ' have a message (isz, irz and isa respectively), so values such as 0
                            ' or 4 add nothing. Example: KisoBunRui = 1 with column 22 = 3 appends
                            ' isa(), while column 22 = 1 appends nothing at all.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Picks one judgement label from the same ratio used by the inclusion
                            ' test, here computed as column 31 / column 2 * 1000 after passing
                            ' both values through Val. Above 3.5, the KabeYoso lookup and columns
                            ' 32 and 33 decide the label. At or below 3.5, the ElseIf applies
                            ' instead.
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 2)) * 1000 > 3.5 Then
                                ' Column 34 is used as a 1-based row number into KabeYoso, read at
                                ' second index 1: column 34 = 3 reads KabeYoso(2, 1). Whenever the
                                ' ratio exceeds 3.5, column 34 must be at least 1 and within
                                ' KabeYoso's bounds, or the array access throws. InStr returns the
                                ' 1-based position of the Messages.jnp() text, or 0 when it is
                                ' absent, so > 0 means "contains".
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    ' Or evaluates both comparisons, unlike the OrElse in the
                                    ' filter. With plain comparisons on both sides the result is
                                    ' the same. A positive column 32 or 33 gives lvm(); otherwise,
                                    ' still with a matching KabeYoso entry, lvn() is chosen.
                                    If StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    ' When the ratio is above 3.5 but the KabeYoso entry lacks the
                                    ' jnp() text, the row gets lvo() whatever columns 32 and 33
                                    ' hold.
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 33) > 0 Then
                                ' Reached only when the ratio is 3.5 or less. Any such row passed
                                ' the filter only because column 32 or 33 was positive, so this
                                ' branch applies to all of them, apart from rounding differences
                                ' between the two ratio formulas. Each listed row therefore ends
                                ' with exactly one of lvm, lvn or lvo.
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' This separator closes the label field. The column 1 label, the digit
                            ' run, the column 22 label and the judgement label all share one
                            ' field, with no separators between them.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Column 2 is shown divided by 1000, so 3640 appears as 3.64. It is
                            ' the same column that serves as divisor in both ratio tests, while
                            ' columns 32, 31 and 33 on the next lines are shown unscaled.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            ' The rest of the row lists columns 32, 31, 33, 34, 35, 9, 41, 36, 37,
                            ' 39, 40, 42, 43, 10 and 11 in that fixed order, which is not numeric
                            ' order. Counting the appends in this block, ilj() is added 18 times
                            ' per row, giving 19 fields whichever labels were chosen. Inserting or
                            ' reordering a column changes the position of every later field.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 9) & StructuralCalc.Messages.ilj()
                            ' Column 41 sits between columns 9 and 36 rather than with 42 and 43,
                            ' and the other five blocks repeat that placement.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 10) & StructuralCalc.Messages.ilj()
                            ' Column 11 ends the row with no trailing separator, unlike every
                            ' earlier field.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2X(i, 11)
                            ' The finished row is appended to the end of the list, so rows appear
                            ' in table order. After the loop, _currentCode still holds the last
                            ' row added.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If

                ' The Y table of floor 1 is listed after all X rows and uses its own count slot,
                ' KabeMaisuDataY(2). A zero count here skips only the Y rows, whatever the X count
                ' was.
                If StructuralCalc.SharedState.KabeMaisuDataY(2) = 0 Then
                Else
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataY(2)

                        ' Column 12 gates Y rows exactly as it does X rows: only 0 lets the row
                        ' reach the ratio test.
                        If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 12) = 0 Then
                            ' Same two-part inclusion test, applied to the Y table. Example:
                            ' column 31 = 7 and column 2 = 2000 give 7000 / 2000 = 3.5, which is
                            ' not above 3.5, so the row stays only if column 32 or 33 is positive.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 2) > 3.5 Then
                            Else
                                If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 33) > 0 Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' Floor-1 Y rows take the prefix lvq(), distinct from the lvp() on
                            ' floor-1 X rows.
                            _currentCode = StructuralCalc.Messages.lvq()
                            ' On Y rows, column 0 / 1000 comes first, the reverse of X rows, where
                            ' it is the second coordinate.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 0) / 1000 & StructuralCalc.Messages.ilj()
                            ' The column 8 transform here is column 8 / 1000 - 200, the exact
                            ' negative of the X rows' 200 - column 8 / 1000. Example: column 8 =
                            ' 250000 gives 250 - 200 = 50 here but -50 on an X row, and column 8 =
                            ' 200000 gives 0 on both. The parentheses are not needed for
                            ' precedence, since & binds after the arithmetic anyway.
                            _currentCode = _currentCode & (StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 8) / 1000 - 200) & StructuralCalc.Messages.ilj()

                            ' The column 1 mapping is identical to the X rows' mapping, so the
                            ' same code shows the same label on both axes.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' The digit run uses columns 16, 13 and 18, as on X rows. A negative
                            ' value keeps its minus sign after Trim, so 2, -1 and 0 give "2-10".
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 18)))

                            ' Every block compares against the single shared KisoBunRui value, so
                            ' X and Y rows of every floor are measured against the same reference.
                            If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Y rows get the same three possible judgement labels. KabeYoso is one
                            ' shared table, so column 34 addresses the same entries whichever
                            ' floor or axis the row comes from.
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 2)) * 1000 > 3.5 Then
                                ' Example: column 34 = 1 reads KabeYoso(0, 1), the first row of
                                ' that table. Column 34 = 0 would ask for row -1 and fail whenever
                                ' the ratio is above 3.5.
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    If StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 33) > 0 Then
                                ' Example: a ratio of 2.0 with column 33 = 5 arrives here and gets
                                ' lvo().
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' This separator ends the label field, even when the row picked up no
                            ' labels at all.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Example: column 2 = 910 appears as 0.91.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 9) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 10) & StructuralCalc.Messages.ilj()
                            ' The last field, column 11, has no separator after it, matching the X
                            ' rows.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData2Y(i, 11)
                            ' Y rows are added after every X row of the same floor, because the X
                            ' loop finishes before this loop begins.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If

            ' Floor value 2 switches every table to ...Data3X/...Data3Y and every count to slot 3.
            ' The steps inside repeat Case 1 line for line.
            Case 2
                ' An X count of 0 in slot 3 skips the loop. The floor-2 Y table below is still
                ' checked on its own count.
                If StructuralCalc.SharedState.KabeMaisuDataX(3) = 0 Then
                Else
                    '壁データ数だけ繰り返し
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataX(3)

                        ' Example: column 12 = 1 drops the row even if its ratio is 10 and column
                        ' 32 is positive.
                        If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 12) = 0 Then
                            ' A row with column 31 = 0 has ratio 0, so it can only be listed
                            ' through column 32 or 33 being positive.
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 2) > 3.5 Then
                            Else
                                If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 33) > 0 Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' Floor-2 X rows take the prefix lvr().
                            _currentCode = StructuralCalc.Messages.lvr()
                            ' Example: column 8 = 180000 gives 180 + 200 = 380, and 400 - 380 =
                            ' 20.
                            _currentCode = _currentCode & 400 - (StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 8) / 1000 + 200) & StructuralCalc.Messages.ilj()
                            ' Column 0 = 0 shows as "0". Column 0 = 1500 shows as 1.5 under a
                            ' culture that uses a period as decimal separator, because & formats
                            ' with the current culture.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 0) / 1000 & StructuralCalc.Messages.ilj()

                            ' Column 1 again selects one of 40 labels, from the same table of
                            ' methods used on floor 1.
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' The digit run is built with Str, which is culture-independent. The
                            ' coordinates and tail fields are built with &, which follows the
                            ' current culture, so under some cultures the decimal marks in one row
                            ' can differ.
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 18)))

                            ' A row whose column 22 equals KisoBunRui contributes no label here,
                            ' leaving the judgement label to follow the digit run directly.
                            If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Trace: column 31 = 8 and column 2 = 2000 give 8 / 2000 * 1000 = 4.0,
                            ' above 3.5. If the KabeYoso entry contains jnp() and columns 32 and
                            ' 33 are both 0, the row gets lvn(). If column 32 is 1, it gets lvm()
                            ' instead.
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 2)) * 1000 > 3.5 Then
                                ' The KabeYoso lookup is done only on the above-3.5 path, so
                                ' column 34 is not used as an index for rows at or below the
                                ' ratio.
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    If StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 33) > 0 Then
                                ' Reached for floor-2 X rows at or below the ratio, each of which
                                ' already had column 32 or 33 positive to pass the filter.
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' This is the third separator of the row, after the two coordinates.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Column 2 is scaled by 1000 for display, but the raw value is what
                            ' the two ratio tests divide by.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 9) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 10) & StructuralCalc.Messages.ilj()
                            ' Column 11 closes the floor-2 X row without a separator.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3X(i, 11)
                            ' Floor-2 X rows enter the list in row order, before any floor-2 Y
                            ' row.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If

                ' The floor-2 Y table uses count slot 3 of KabeMaisuDataY. With that slot at 0,
                ' only X rows appear for this floor.
                If StructuralCalc.SharedState.KabeMaisuDataY(3) = 0 Then
                Else
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataY(3)

                        ' Column 12 works as on every other table: a non-zero value excludes the
                        ' row before any ratio is computed.
                        If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 12) = 0 Then
                            ' Example: column 31 = 20 and column 2 = 5000 give 20000 / 5000 = 4.0,
                            ' so the row is listed without looking at columns 32 and 33.
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 2) > 3.5 Then
                            Else
                                If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 33) > 0 Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' Floor-2 Y rows take the prefix lvs().
                            _currentCode = StructuralCalc.Messages.lvs()
                            ' As on all Y rows, column 0 / 1000 comes before the column 8 value.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 0) / 1000 & StructuralCalc.Messages.ilj()
                            ' Example: column 8 = 150000 gives 150 - 200 = -50. An X row with the
                            ' same value would show 50.
                            _currentCode = _currentCode & (StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 8) / 1000 - 200) & StructuralCalc.Messages.ilj()

                            ' Unmatched column 1 values leave the label field to start with the
                            ' digit run.
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' Example: columns 16, 13 and 18 equal to 0, 0 and 1 give "001",
                            ' because the leading zeros are separate values that are kept.
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 18)))

                            ' Example: with KisoBunRui = 2, a column 22 of 2 adds nothing, and a
                            ' column 22 of 1 adds isz().
                            If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Trace: column 31 = 4 and column 2 = 2000 give 2.0, at or below 3.5.
                            ' With column 33 = 5 the ElseIf holds and the row gets lvo().
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 2)) * 1000 > 3.5 Then
                                ' Example: column 34 = 2 reads KabeYoso(1, 1), and the row gets
                                ' lvm() or lvn() only if that text contains jnp().
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    If StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 33) > 0 Then
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' The label field is closed whether or not any of the four labels were
                            ' appended.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Column 2 appears here divided by 1000, so a value of 2500 shows as
                            ' 2.5.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 9) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 10) & StructuralCalc.Messages.ilj()
                            ' Column 11 is the final field of the floor-2 Y row.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData3Y(i, 11)
                            ' The row is added after all floor-2 X rows, keeping the X-then-Y
                            ' order used on every floor.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If

            ' Case Else covers every FloorDisplay value except 1 and 2 and reads
            ' ...Data1X/...Data1Y with slot 1. So a FloorDisplay that is left at 0 shows these
            ' tables.
            Case Else
                ' With an X count of 0 in slot 1, this loop is skipped and only the Y table below
                ' can add rows.
                If StructuralCalc.SharedState.KabeMaisuDataX(1) = 0 Then
                Else
                    '壁データ数だけ繰り返し
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataX(1)

                        ' Column 12 must be 0 here too. For example, a row with column 12 = 2
                        ' never appears, whatever its other columns hold.
                        If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 12) = 0 Then
                            ' Example: column 31 = 36 and column 2 = 10000 give 36000 / 10000 =
                            ' 3.6, just above 3.5, so the row is listed.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 2) > 3.5 Then
                            Else
                                ' A row at or below the ratio with column 32 = 0 and column 33 = 3
                                ' passes, because either column being positive is enough.
                                If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 33) > 0 Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' X rows shown under Case Else take the prefix lvl().
                            _currentCode = StructuralCalc.Messages.lvl()
                            ' Example: column 8 = 200000 gives 400 - (200 + 200) = 0. The same
                            ' formula gives 200 - 300 = -100 for column 8 = 300000.
                            _currentCode = _currentCode & 400 - (StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 8) / 1000 + 200) & StructuralCalc.Messages.ilj()
                            ' Example: column 0 = 910 shows as 0.91.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 0) / 1000 & StructuralCalc.Messages.ilj()

                            ' The column 1 label follows the column 0 separator directly, in the
                            ' same shared field as the digit run.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' The three digit-run values come from columns 16, 13 and 18, not from
                            ' the columns listed in the tail.
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 18)))

                            ' This is the last place a row's text depends on KisoBunRui. Changing
                            ' that shared value changes the column 22 labels on every floor's next
                            ' refresh.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Trace: column 31 = 3 and column 2 = 1000 give 3.0, at or below 3.5,
                            ' so only the ElseIf can add a label. That row was listed only because
                            ' column 32 or 33 was positive, so it gets lvo().
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 2)) * 1000 > 3.5 Then
                                ' The column 34 value used for this lookup is also printed
                                ' unchanged later in the tail, so the list shows which KabeYoso
                                ' row was consulted.
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    If StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    ' Rows above the ratio whose KabeYoso entry lacks the jnp()
                                    ' text get the same lvo() label as rows at or below the ratio.
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 33) > 0 Then
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' This separator ends the label field and starts the column 2 field.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Column 2 is divided by 1000 only for display; the tail columns after
                            ' it are printed as stored.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 9) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 10) & StructuralCalc.Messages.ilj()
                            ' Column 11 closes the row; anything appended after it would join that
                            ' field.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1X(i, 11)
                            ' Case Else X rows are added in row order, before this floor's Y rows.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If

                ' The Y table for Case Else uses slot 1 of KabeMaisuDataY. Its zero check is
                ' independent of the X table's count.
                If StructuralCalc.SharedState.KabeMaisuDataY(1) = 0 Then
                Else
                    For i = 1 To StructuralCalc.SharedState.KabeMaisuDataY(1)

                        ' Column 12 other than 0 excludes the row before the ratio is computed.
                        If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 12) = 0 Then
                            ' Example: column 31 = 5 and column 2 = 1000 give 5.0, so the row is
                            ' listed even with columns 32 and 33 at 0.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 31) * 1000 / StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 2) > 3.5 Then
                            Else
                                ' Rows at or below 3.5 with neither column 32 nor 33 positive are
                                ' skipped. Example: column 31 = 2, column 2 = 1000, columns 32 and
                                ' 33 = 0.
                                If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 32) > 0 OrElse StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 33) > 0 Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' Y rows shown under Case Else take the prefix qix(), whereas the
                            ' other five blocks use methods named lv*.
                            _currentCode = StructuralCalc.Messages.qix()
                            ' As with every Y table, column 0 / 1000 is the first coordinate.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 0) / 1000 & StructuralCalc.Messages.ilj()
                            ' Example: column 8 = 320000 gives 320 - 200 = 120. An X row with the
                            ' same column 8 would show -120.
                            _currentCode = _currentCode & (StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 8) / 1000 - 200) & StructuralCalc.Messages.ilj()

                            ' Column 1 values from 1 to 40 each select one label, the same ones
                            ' used in the other five blocks.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.iqy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.iqz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.ira()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 4 Then _currentCode = _currentCode & StructuralCalc.Messages.irb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 5 Then _currentCode = _currentCode & StructuralCalc.Messages.irc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 6 Then _currentCode = _currentCode & StructuralCalc.Messages.ird()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 7 Then _currentCode = _currentCode & StructuralCalc.Messages.ire()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 8 Then _currentCode = _currentCode & StructuralCalc.Messages.irf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 9 Then _currentCode = _currentCode & StructuralCalc.Messages.irg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 10 Then _currentCode = _currentCode & StructuralCalc.Messages.irh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 11 Then _currentCode = _currentCode & StructuralCalc.Messages.iri()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 12 Then _currentCode = _currentCode & StructuralCalc.Messages.irj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 13 Then _currentCode = _currentCode & StructuralCalc.Messages.irk()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 14 Then _currentCode = _currentCode & StructuralCalc.Messages.qib()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 15 Then _currentCode = _currentCode & StructuralCalc.Messages.irl()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 16 Then _currentCode = _currentCode & StructuralCalc.Messages.irm()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 17 Then _currentCode = _currentCode & StructuralCalc.Messages.irn()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 18 Then _currentCode = _currentCode & StructuralCalc.Messages.iro()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 19 Then _currentCode = _currentCode & StructuralCalc.Messages.iup()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 20 Then _currentCode = _currentCode & StructuralCalc.Messages.iuq()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 21 Then _currentCode = _currentCode & StructuralCalc.Messages.iur()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 22 Then _currentCode = _currentCode & StructuralCalc.Messages.ius()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 23 Then _currentCode = _currentCode & StructuralCalc.Messages.iut()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 24 Then _currentCode = _currentCode & StructuralCalc.Messages.iuu()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 25 Then _currentCode = _currentCode & StructuralCalc.Messages.iuv()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 26 Then _currentCode = _currentCode & StructuralCalc.Messages.iuw()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 27 Then _currentCode = _currentCode & StructuralCalc.Messages.iux()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 28 Then _currentCode = _currentCode & StructuralCalc.Messages.iuy()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 29 Then _currentCode = _currentCode & StructuralCalc.Messages.iuz()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 30 Then _currentCode = _currentCode & StructuralCalc.Messages.iva()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 31 Then _currentCode = _currentCode & StructuralCalc.Messages.ivb()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 32 Then _currentCode = _currentCode & StructuralCalc.Messages.ivc()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 33 Then _currentCode = _currentCode & StructuralCalc.Messages.ivd()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 34 Then _currentCode = _currentCode & StructuralCalc.Messages.ive()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 35 Then _currentCode = _currentCode & StructuralCalc.Messages.ivf()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 36 Then _currentCode = _currentCode & StructuralCalc.Messages.ivg()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 37 Then _currentCode = _currentCode & StructuralCalc.Messages.ivh()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 38 Then _currentCode = _currentCode & StructuralCalc.Messages.ivi()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 39 Then _currentCode = _currentCode & StructuralCalc.Messages.ivj()
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 1) = 40 Then _currentCode = _currentCode & StructuralCalc.Messages.ivk()

                            ' Example: columns 16, 13 and 18 equal to 3, 0 and 2 give "302", with
                            ' no separator before the labels that follow.
                            _currentCode = _currentCode & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 16))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 13))) & Trim(Str(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 18)))

                            ' Only values 1, 2 and 3 in column 22 can add a label, and only when
                            ' they differ from KisoBunRui.
                            If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 22) <> StructuralCalc.SharedState.KisoBunRui Then
                                If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 22) = 1 Then _currentCode = _currentCode & StructuralCalc.Messages.isz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 22) = 2 Then _currentCode = _currentCode & StructuralCalc.Messages.irz()
                                If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 22) = 3 Then _currentCode = _currentCode & StructuralCalc.Messages.isa()
                            End If

                            ' Each listed row ends up with exactly one of lvm, lvn or lvo, apart
                            ' from rounding differences at the 3.5 boundary between this ratio and
                            ' the filter's.
                            If Val(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 31)) / Val(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 2)) * 1000 > 3.5 Then
                                ' Column 34 has to be a valid 1-based KabeYoso row here, as in the
                                ' other blocks. For example, column 34 = 4 reads KabeYoso(3, 1).
                                If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 34)) - 1, 1), StructuralCalc.Messages.jnp()) > 0 Then
                                    If StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 33) > 0 Then
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvm()
                                    Else
                                        _currentCode = _currentCode & StructuralCalc.Messages.lvn()
                                    End If
                                Else
                                    _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                                End If
                            ElseIf StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 32) > 0 Or StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 33) > 0 Then
                                ' Reached for Case Else Y rows at or below the ratio, all of which
                                ' passed the filter through column 32 or 33.
                                _currentCode = _currentCode & StructuralCalc.Messages.lvo()
                            End If

                            ' The label field ends here. The following fields are column 2 scaled,
                            ' then the fixed run of raw columns.
                            _currentCode = _currentCode & StructuralCalc.Messages.ilj()
                            ' Example: column 2 = 4550 shows as 4.55.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 2) / 1000 & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 32) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 31) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 33) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 34) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 35) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 9) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 41) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 36) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 37) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 39) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 40) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 42) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 43) & StructuralCalc.Messages.ilj()
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 10) & StructuralCalc.Messages.ilj()
                            ' Column 11 is the row's final field, with no separator after it.
                            _currentCode = _currentCode & StructuralCalc.SharedState.KabeSyuturyokuData1Y(i, 11)
                            ' The last row added here is the last row of the list under Case Else,
                            ' and _currentCode keeps its text after the method returns.
                            ListBox4.Items.Add(_currentCode)
                        End If

                    Next i
                End If
        End Select

    End Sub


End Class
End Namespace
