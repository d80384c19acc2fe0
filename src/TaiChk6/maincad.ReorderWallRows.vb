' Regroups the rows of the three wall tables in SharedState, KabeTeigen1, KabeTeigen2 and
' KabeTeigen3, by the kind code in column 4: kind A rows first, then kind B, then kind C. Each
' group is built as delimited text items in ListBox6, with the coordinates in columns 1 and 2
' scaled and offset into numeric key text. The items are then read back, split on the field
' separator and decoded into a local buffer. Once all three groups of a table are buffered, the
' table is blanked and refilled from the buffers. ListBox6 is the only store shared between the
' writing and reading loops, so each pass clears it first.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. All input and output go through the three shared
    ''' tables and their counts, and ListBox6 is changed as a side effect. Each table goes through
    ''' the same sequence: three collect-and-parse passes, then a blank-and-refill step.
    ''' </summary>
    Private Sub ReorderWallRows()
        Dim b, c As Integer
        ' These hold the kind A, B and C rows respectively. They are reused for all three tables,
        ' which is why each one is blanked again before every table's parse.
        Dim kabetemp(,) As String
        Dim kabetemp2(,) As String
        Dim kabetemp3(,) As String
        ' i, j and k count the A, B and C rows of the table being processed. They also give the
        ' row offsets at which the B and C groups are written back.
        Dim i, j, k As Integer
        Dim stemp, stemp2 As String
        stemp = ""
        stemp2 = ""
        ' The bounds 0..100 by 0..35 match the loops that blank the shared tables, so a table's
        ' data rows sit at indices 1..100.
        ReDim kabetemp(100, 35)
        ReDim kabetemp2(100, 35)
        ReDim kabetemp3(100, 35)
        i = 0
        j = 0
        k = 0
        ' Clearing ListBox6 here keeps items from an earlier pass out of the index range 0..i-1
        ' that the parse loop reads.
        ListBox6.Items.Clear()
        ' With a count of zero nothing is collected and i stays 0, so the refill below writes no A
        ' rows.
        If SharedState.KabeTeigen1Count > 0 Then
            For b = 1 To SharedState.KabeTeigen1Count
                ' Only rows whose column 4 equals KindCodeA join this group. A row that matches
                ' none of the three codes is collected by no pass, so it is gone once the table is
                ' blanked.
                If SharedState.KabeTeigen1(b, 4) = Messages.KindCodeA Then
                    ' & binds more loosely than + and -, so each number is computed first and then
                    ' turned to text. Column 1 becomes x*1000+800000 and column 2 becomes
                    ' 200000-y*1000. For example, x=3.5 and y=2 give "803500" and "198000". For x
                    ' from -700 to just under 200 the first key keeps six digits, so text
                    ' comparison of items agrees with the numeric order of x.
                    stemp = Val(SharedState.KabeTeigen1(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & 400000 - (Val(SharedState.KabeTeigen1(b, 2)) * 1000 + 200000) & Messages.FieldSeparator
                    ' Columns 3 to 33 are copied unchanged, each followed by the separator. Column
                    ' 34 ends the item with no separator, so each item holds 34 fields and 33
                    ' separators, and the parser relies on that count.
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen1(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen1(b, 34)
                    i = i + 1
                    ' Items are added in table order. The parse loop takes them in whatever order
                    ' ListBox6 then holds them.
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            ' This clears values left over from the previous table. Only rows 1..i and columns
            ' 1..34 are later copied out of the buffer.
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp(b, c) = ""
                Next c
            Next b
            For b = 1 To i
                ' The index i-b walks the list from its last item to its first. A rows therefore
                ' come out in reverse list order, while the B and C passes read forwards.
                stemp2 = ListBox6.Items.Item(i - b).ToString
                ' Each step takes the text before the first separator, then drops that text and
                ' the separator from stemp2. Fields 1 to 5 stay as text.
                kabetemp(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                ' Fields 6 to 33 go through Val before being stored back as strings. A blank field
                ' becomes 0, and numeric text is normalised, so "05" becomes 5.
                For c = 6 To 33
                    kabetemp(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                ' After 33 cuts only the last field remains, with no trailing separator, so it is
                ' taken whole.
                kabetemp(b, 34) = Val(stemp2)

                ' This undoes the encoding of column 1, for example (803500-800000)/1000 = 3.5.
                kabetemp(b, 1) = (Val(kabetemp(b, 1)) - 800000) / 1000
                ' Column 2 was stored as 200000-y*1000, so subtracting it from 200000 restores y,
                ' for example (200000-198000)/1000 = 2.
                kabetemp(b, 2) = (200000 - Val(kabetemp(b, 2))) / 1000
            Next

        End If

        ' The A items were already parsed into kabetemp, so the list can be reused for the B
        ' group.
        ListBox6.Items.Clear()
        If SharedState.KabeTeigen1Count > 0 Then
            For b = 1 To SharedState.KabeTeigen1Count
                If SharedState.KabeTeigen1(b, 4) = Messages.KindCodeB Then
                    ' Kind B swaps the keys. Column 2 is encoded first with the 800000 offset, and
                    ' column 1 second with the 200000 offset and no negation, so the item text
                    ' leads with y. For example, x=1 and y=4 give "804000" then "201000".
                    stemp = Val(SharedState.KabeTeigen1(b, 2)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen1(b, 1)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen1(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen1(b, 34)
                    j = j + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp2(b, c) = ""
                Next c
            Next b
            For b = 1 To j
                ' This is a forward read, so item 0 lands in buffer row 1.
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                ' The first field goes back to column 2 and the second to column 1, mirroring the
                ' swap made when the item was built.
                kabetemp2(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp2(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp2(b, 34) = Val(stemp2)

                ' Decoding the example gives (804000-800000)/1000 = 4 for column 2 and
                ' (201000-200000)/1000 = 1 for column 1.
                kabetemp2(b, 2) = (Val(kabetemp2(b, 2)) - 800000) / 1000
                kabetemp2(b, 1) = (Val(kabetemp2(b, 1)) - 200000) / 1000
            Next
        End If

        ListBox6.Items.Clear()
        If SharedState.KabeTeigen1Count > 0 Then
            For b = 1 To SharedState.KabeTeigen1Count
                ' Kind C keeps the natural order, x then y, with both offsets positive.
                If SharedState.KabeTeigen1(b, 4) = Messages.KindCodeC Then
                    ' For example, x=2 and y=-1 give "802000" and "199000". Unlike kind A, y is
                    ' not negated here.
                    stemp = Val(SharedState.KabeTeigen1(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen1(b, 2)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen1(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen1(b, 34)
                    k = k + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp3(b, c) = ""
                Next c
            Next b
            ' k counts this table's C items, so only indices 0..k-1 of ListBox6 are read.
            For b = 1 To k
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                kabetemp3(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp3(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp3(b, 34) = Val(stemp2)

                ' This decodes the C example, (802000-800000)/1000 = 2 and (199000-200000)/1000 =
                ' -1.
                kabetemp3(b, 1) = (Val(kabetemp3(b, 1)) - 800000) / 1000
                kabetemp3(b, 2) = (Val(kabetemp3(b, 2)) - 200000) / 1000
            Next
        End If

        ' KabeTeigen1( )の初期化
        For b = 0 To 100
            ' Blanking has to come after all three collect loops, because they read this table.
            ' Clearing it earlier would leave nothing to collect.
            For c = 0 To 35
                SharedState.KabeTeigen1(b, c) = ""
            Next c
        Next b
        ' The refill puts A rows at 1..i, B rows at i+1..i+j and C rows at i+j+1..i+j+k. Every row
        ' after that stays blank.
        If i > 0 Then
            For b = 1 To i
                For c = 1 To 34
                    SharedState.KabeTeigen1(b, c) = kabetemp(b, c)
                Next c
            Next b
        End If
        If j > 0 Then
            For b = 1 To j
                For c = 1 To 34
                    ' The offset i places the B group directly after the A group.
                    SharedState.KabeTeigen1(b + i, c) = kabetemp2(b, c)
                Next c
            Next b
        End If
        If k > 0 Then
            For b = 1 To k
                For c = 1 To 34
                    ' For example, with i=2 and j=3 the C rows start at row 6.
                    SharedState.KabeTeigen1(b + i + j, c) = kabetemp3(b, c)
                Next c
            Next b
        End If

        ' The counters are reset because the same variables and buffers serve the second table.
        ' Without the reset, the B and C offsets would include the first table's counts.
        i = 0
        j = 0
        k = 0
        ' ListBox6 still holds the first table's C items, and these must be removed before the
        ' second table's A items are read by index.
        ListBox6.Items.Clear()
        If SharedState.KabeTeigen2Count > 0 Then
            For b = 1 To SharedState.KabeTeigen2Count
                If SharedState.KabeTeigen2(b, 4) = Messages.KindCodeA Then
                    ' This uses the same encoding as the first table's A rows, with column 2
                    ' negated around 200000.
                    stemp = Val(SharedState.KabeTeigen2(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & 400000 - (Val(SharedState.KabeTeigen2(b, 2)) * 1000 + 200000) & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen2(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen2(b, 34)
                    i = i + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp(b, c) = ""
                Next c
            Next b
            For b = 1 To i
                ' A rows of this table are also read in reverse list order.
                stemp2 = ListBox6.Items.Item(i - b).ToString
                kabetemp(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp(b, 34) = Val(stemp2)

                kabetemp(b, 1) = (Val(kabetemp(b, 1)) - 800000) / 1000
                ' Decoding mirrors the negation applied when the item was built.
                kabetemp(b, 2) = (200000 - Val(kabetemp(b, 2))) / 1000
            Next

        End If

        ListBox6.Items.Clear()
        If SharedState.KabeTeigen2Count > 0 Then
            For b = 1 To SharedState.KabeTeigen2Count
                If SharedState.KabeTeigen2(b, 4) = Messages.KindCodeB Then
                    ' As in the first table, the B items lead with column 2.
                    stemp = Val(SharedState.KabeTeigen2(b, 2)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen2(b, 1)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen2(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen2(b, 34)
                    j = j + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp2(b, c) = ""
                Next c
            Next b
            For b = 1 To j
                ' This is a forward read, so item b-1 becomes buffer row b.
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                kabetemp2(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp2(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp2(b, 34) = Val(stemp2)

                ' Column 2 is decoded with the 800000 offset and column 1 with the 200000 offset,
                ' the reverse of the A and C passes.
                kabetemp2(b, 2) = (Val(kabetemp2(b, 2)) - 800000) / 1000
                kabetemp2(b, 1) = (Val(kabetemp2(b, 1)) - 200000) / 1000
            Next
        End If

        ListBox6.Items.Clear()
        If SharedState.KabeTeigen2Count > 0 Then
            For b = 1 To SharedState.KabeTeigen2Count
                If SharedState.KabeTeigen2(b, 4) = Messages.KindCodeC Then
                    ' C items keep column 1 first, both with positive offsets.
                    stemp = Val(SharedState.KabeTeigen2(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen2(b, 2)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen2(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen2(b, 34)
                    k = k + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp3(b, c) = ""
                Next c
            Next b
            For b = 1 To k
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                kabetemp3(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp3(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp3(b, 34) = Val(stemp2)

                kabetemp3(b, 1) = (Val(kabetemp3(b, 1)) - 800000) / 1000
                kabetemp3(b, 2) = (Val(kabetemp3(b, 2)) - 200000) / 1000
            Next
        End If

        ' The second table is blanked only after its three groups are buffered, because the
        ' collect loops above read from it.
        For b = 0 To 100
            For c = 0 To 35
                SharedState.KabeTeigen2(b, c) = ""
            Next c
        Next b
        If i > 0 Then
            For b = 1 To i
                For c = 1 To 34
                    SharedState.KabeTeigen2(b, c) = kabetemp(b, c)
                Next c
            Next b
        End If
        If j > 0 Then
            For b = 1 To j
                For c = 1 To 34
                    ' B rows follow the A rows, starting at row i+1.
                    SharedState.KabeTeigen2(b + i, c) = kabetemp2(b, c)
                Next c
            Next b
        End If
        If k > 0 Then
            For b = 1 To k
                For c = 1 To 34
                    SharedState.KabeTeigen2(b + i + j, c) = kabetemp3(b, c)
                Next c
            Next b
        End If

        ' The counters are reset again so the offsets for the third table start from zero.
        i = 0
        j = 0
        k = 0
        ListBox6.Items.Clear()
        If SharedState.KabeTeigen3Count > 0 Then
            For b = 1 To SharedState.KabeTeigen3Count
                If SharedState.KabeTeigen3(b, 4) = Messages.KindCodeA Then
                    ' Third table, kind A: the same encoding as for the other two tables.
                    stemp = Val(SharedState.KabeTeigen3(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & 400000 - (Val(SharedState.KabeTeigen3(b, 2)) * 1000 + 200000) & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen3(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen3(b, 34)
                    i = i + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp(b, c) = ""
                Next c
            Next b
            For b = 1 To i
                ' The reverse read again puts the last list item into buffer row 1.
                stemp2 = ListBox6.Items.Item(i - b).ToString
                kabetemp(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp(b, 34) = Val(stemp2)

                kabetemp(b, 1) = (Val(kabetemp(b, 1)) - 800000) / 1000
                ' The (200000 - value)/1000 step restores y for kind A.
                kabetemp(b, 2) = (200000 - Val(kabetemp(b, 2))) / 1000
            Next

        End If

        ListBox6.Items.Clear()
        If SharedState.KabeTeigen3Count > 0 Then
            For b = 1 To SharedState.KabeTeigen3Count
                If SharedState.KabeTeigen3(b, 4) = Messages.KindCodeB Then
                    ' Column 2 leads in the B items of the third table as well.
                    stemp = Val(SharedState.KabeTeigen3(b, 2)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen3(b, 1)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen3(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen3(b, 34)
                    j = j + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp2(b, c) = ""
                Next c
            Next b
            For b = 1 To j
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                kabetemp2(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp2(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp2(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp2(b, 34) = Val(stemp2)

                ' This is the swapped decoding used for every B group.
                kabetemp2(b, 2) = (Val(kabetemp2(b, 2)) - 800000) / 1000
                kabetemp2(b, 1) = (Val(kabetemp2(b, 1)) - 200000) / 1000
            Next
        End If

        ListBox6.Items.Clear()
        If SharedState.KabeTeigen3Count > 0 Then
            For b = 1 To SharedState.KabeTeigen3Count
                If SharedState.KabeTeigen3(b, 4) = Messages.KindCodeC Then
                    ' Both keys are positive, with x first.
                    stemp = Val(SharedState.KabeTeigen3(b, 1)) * 1000 + 800000 & Messages.FieldSeparator & Val(SharedState.KabeTeigen3(b, 2)) * 1000 + 200000 & Messages.FieldSeparator
                    For c = 3 To 33
                        stemp = stemp & SharedState.KabeTeigen3(b, c) & Messages.FieldSeparator
                    Next
                    stemp = stemp & SharedState.KabeTeigen3(b, 34)
                    k = k + 1
                    ListBox6.Items.Add(stemp)
                End If
            Next b
            For b = 0 To 100
                For c = 0 To 35
                    kabetemp3(b, c) = ""
                Next c
            Next b
            For b = 1 To k
                stemp2 = ListBox6.Items.Item(b - 1).ToString
                kabetemp3(b, 1) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 2) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 3) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 4) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                kabetemp3(b, 5) = Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1)
                stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                For c = 6 To 33
                    kabetemp3(b, c) = Val(Strings.Left(stemp2, InStr(stemp2, Messages.FieldSeparator) - 1))
                    stemp2 = Mid(stemp2, InStr(stemp2, Messages.FieldSeparator) + 1)
                Next c
                kabetemp3(b, 34) = Val(stemp2)

                kabetemp3(b, 1) = (Val(kabetemp3(b, 1)) - 800000) / 1000
                ' This is the same decoding as the other C groups.
                kabetemp3(b, 2) = (Val(kabetemp3(b, 2)) - 200000) / 1000
            Next
        End If

        ' All 101 rows and 36 columns are cleared, including row 0 and columns 0 and 35, which the
        ' refill never writes.
        For b = 0 To 100
            For c = 0 To 35
                SharedState.KabeTeigen3(b, c) = ""
            Next c
        Next b
        If i > 0 Then
            For b = 1 To i
                For c = 1 To 34
                    SharedState.KabeTeigen3(b, c) = kabetemp(b, c)
                Next c
            Next b
        End If
        If j > 0 Then
            For b = 1 To j
                For c = 1 To 34
                    SharedState.KabeTeigen3(b + i, c) = kabetemp2(b, c)
                Next c
            Next b
        End If
        If k > 0 Then
            For b = 1 To k
                For c = 1 To 34
                    ' After this loop ListBox6 still holds the third table's C items, since
                    ' nothing clears it before the method returns.
                    SharedState.KabeTeigen3(b + i + j, c) = kabetemp3(b, c)
                Next c
            Next b
        End If
    End Sub
End Class
End Namespace
