Imports StructuralCalc

Namespace TaiChk6
Partial Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Syncs all forty wall-specification radio buttons with SharedState.KabeYoso. Rows 0 to 19
    ''' drive Radio壁複仕様01 to 20, and rows 20 to 39 drive Radio壁複仕様A to T. KabeYoso must have at
    ''' least 40 rows and a column 6, or the call fails partway, leaving earlier buttons updated and
    ''' later ones stale. Each block writes both Enabled and the tooltip, so calling this again
    ''' after KabeYoso changes fully resets every button.
    ''' </summary>
    Private Sub UpdateWallSpecRadios()

        ' A row counts as defined only when Val of column 6 is above zero. Val reads just the
        ' leading number and returns 0 for a blank or non-numeric cell, so "", "abc" and "0" all
        ' disable the button, as does any negative value. "2x" reads as 2 and enables it.
        If Val(SharedState.KabeYoso(0, 6)) > 0 Then
            ' Only Enabled changes here. Checked is never written in this method, so a button
            ' keeps whatever selection state it already had when its row becomes defined.
            Radio壁複仕様01.Enabled = True
            ' The tooltip joins juw, column 0, imb, kxm, column 1, imb, kxn and column 2 in that
            ' order, so the row's columns 0 to 2 appear in sequence between those message texts.
            ' Columns 3 to 5 are never shown here.
            ToolTip2.SetToolTip(Radio壁複仕様01, Messages.juw & SharedState.KabeYoso(0, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(0, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(0, 2))
        Else
            ' Disabling does not touch the tooltip, so a caption set on an earlier call, while the
            ' row was defined, would otherwise remain. The next line replaces it with an empty
            ' caption so nothing shows.
            Radio壁複仕様01.Enabled = False
            ' Because Checked is also left alone on this path, a button that was checked before
            ' its row lost its column 6 value stays checked while it is disabled.
            ToolTip2.SetToolTip(Radio壁複仕様01, "")
        End If

        ' Same rule as row 0. The row index is one less than the button number, so row 1 drives
        ' Radio壁複仕様02.
        If Val(SharedState.KabeYoso(1, 6)) > 0 Then
            ' For example, if KabeYoso(1, 6) holds " 3", Val skips the leading blank and reads 3,
            ' so this branch runs and Radio壁複仕様02 becomes selectable.
            Radio壁複仕様02.Enabled = True
            ' The & operator inserts nothing between parts. With columns 0 to 2 holding x, y and
            ' z, the caption is juw, x, imb, kxm, y, imb, kxn, z run together, so any spacing must
            ' come from the message texts.
            ToolTip2.SetToolTip(Radio壁複仕様02, Messages.juw & SharedState.KabeYoso(1, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(1, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(1, 2))
        Else
            ' A value of "-2" in column 6 reads as -2. That fails the above-zero test and lands
            ' here, just like a blank cell.
            Radio壁複仕様02.Enabled = False
            ' This empty caption is written on every call that finds the row undefined, not only
            ' when the row has just changed.
            ToolTip2.SetToolTip(Radio壁複仕様02, "")
        End If

        ' Row 2 feeds Radio壁複仕様03. Each block reads only its own row, so one button's state never
        ' depends on another row's contents.
        If Val(SharedState.KabeYoso(2, 6)) > 0 Then
            Radio壁複仕様03.Enabled = True
            ' If a cell holds a number rather than text, & converts it to its default string form
            ' before joining, so the caption shows it in that form.
            ToolTip2.SetToolTip(Radio壁複仕様03, Messages.juw & SharedState.KabeYoso(2, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(2, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(2, 2))
        Else
            Radio壁複仕様03.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様03, "")
        End If

        ' Val stops at a comma. "0,5" reads as 0 and disables Radio壁複仕様04, while "0.5" reads as
        ' 0.5 and enables it.
        If Val(SharedState.KabeYoso(3, 6)) > 0 Then
            ' Any positive reading enables the button, however small. The test only separates
            ' above zero from zero or below, and the size of the value is not used.
            Radio壁複仕様04.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様04, Messages.juw & SharedState.KabeYoso(3, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(3, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(3, 2))
        Else
            Radio壁複仕様04.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様04, "")
        End If

        ' Val also reads exponent notation: "1E-3" gives 0.001, which is above zero and so enables
        ' Radio壁複仕様05.
        If Val(SharedState.KabeYoso(4, 6)) > 0 Then
            Radio壁複仕様05.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様05, Messages.juw & SharedState.KabeYoso(4, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(4, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(4, 2))
        Else
            Radio壁複仕様05.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様05, "")
        End If

        ' Val drops blanks between digits too, so a column 6 value of "1 0" reads as 10 and passes
        ' the test.
        If Val(SharedState.KabeYoso(5, 6)) > 0 Then
            Radio壁複仕様06.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様06, Messages.juw & SharedState.KabeYoso(5, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(5, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(5, 2))
        Else
            ' Disabling happens before the tooltip is cleared. The two writes are independent, so
            ' swapping them would not change the end state.
            Radio壁複仕様06.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様06, "")
        End If

        ' Row 6 feeds Radio壁複仕様07, keeping the offset of one between row index and button number.
        If Val(SharedState.KabeYoso(6, 6)) > 0 Then
            Radio壁複仕様07.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様07, Messages.juw & SharedState.KabeYoso(6, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(6, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(6, 2))
        Else
            Radio壁複仕様07.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様07, "")
        End If

        ' "-0" reads as zero, so row 7 counts as undefined and Radio壁複仕様08 takes the else branch.
        If Val(SharedState.KabeYoso(7, 6)) > 0 Then
            Radio壁複仕様08.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様08, Messages.juw & SharedState.KabeYoso(7, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(7, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(7, 2))
        Else
            Radio壁複仕様08.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様08, "")
        End If

        ' Val reads only up to the second decimal point, so "1.5.2" gives 1.5 and enables
        ' Radio壁複仕様09.
        If Val(SharedState.KabeYoso(8, 6)) > 0 Then
            Radio壁複仕様09.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様09, Messages.juw & SharedState.KabeYoso(8, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(8, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(8, 2))
        Else
            Radio壁複仕様09.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様09, "")
        End If

        If Val(SharedState.KabeYoso(9, 6)) > 0 Then
            ' Radio壁複仕様10 is enabled from row 9. Row 9 is the last single-digit index, but the
            ' offset of one still holds up to button 20.
            Radio壁複仕様10.Enabled = True
            ' Columns 0 to 2 of row 9 are read here and nowhere else in the method. Changing what
            ' the caption shows means editing this expression in each of the forty blocks.
            ToolTip2.SetToolTip(Radio壁複仕様10, Messages.juw & SharedState.KabeYoso(9, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(9, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(9, 2))
        Else
            Radio壁複仕様10.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様10, "")
        End If

        ' Row 10 feeds Radio壁複仕様11. Here the row index has two digits and the button number is
        ' that index plus one.
        If Val(SharedState.KabeYoso(10, 6)) > 0 Then
            Radio壁複仕様11.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様11, Messages.juw & SharedState.KabeYoso(10, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(10, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(10, 2))
        Else
            Radio壁複仕様11.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様11, "")
        End If

        ' A sign is accepted by Val, so "+4" reads as 4 and Radio壁複仕様12 is enabled.
        If Val(SharedState.KabeYoso(11, 6)) > 0 Then
            Radio壁複仕様12.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様12, Messages.juw & SharedState.KabeYoso(11, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(11, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(11, 2))
        Else
            Radio壁複仕様12.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様12, "")
        End If

        ' Radio壁複仕様13 follows row 12, checked only through column 6. Columns 3 to 5 play no part
        ' in either the test or the caption.
        If Val(SharedState.KabeYoso(12, 6)) > 0 Then
            Radio壁複仕様13.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様13, Messages.juw & SharedState.KabeYoso(12, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(12, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(12, 2))
        Else
            Radio壁複仕様13.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様13, "")
        End If

        ' Row 13 drives Radio壁複仕様14. A column 6 text such as "none" reads as 0, so the button is
        ' disabled.
        If Val(SharedState.KabeYoso(13, 6)) > 0 Then
            Radio壁複仕様14.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様14, Messages.juw & SharedState.KabeYoso(13, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(13, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(13, 2))
        Else
            Radio壁複仕様14.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様14, "")
        End If

        ' Row 14 controls Radio壁複仕様15, so the button number is 14 plus one.
        If Val(SharedState.KabeYoso(14, 6)) > 0 Then
            Radio壁複仕様15.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様15, Messages.juw & SharedState.KabeYoso(14, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(14, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(14, 2))
        Else
            Radio壁複仕様15.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様15, "")
        End If

        If Val(SharedState.KabeYoso(15, 6)) > 0 Then
            ' Enabling Radio壁複仕様16 does not select it. It only allows the user to pick this
            ' specification.
            Radio壁複仕様16.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様16, Messages.juw & SharedState.KabeYoso(15, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(15, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(15, 2))
        Else
            Radio壁複仕様16.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様16, "")
        End If

        ' Row 16 feeds Radio壁複仕様17, following the same above-zero test on column 6.
        If Val(SharedState.KabeYoso(16, 6)) > 0 Then
            Radio壁複仕様17.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様17, Messages.juw & SharedState.KabeYoso(16, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(16, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(16, 2))
        Else
            Radio壁複仕様17.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様17, "")
        End If

        ' Row 17 maps to Radio壁複仕様18. A decimal such as "0.25" passes, because the test compares
        ' against zero and not one.
        If Val(SharedState.KabeYoso(17, 6)) > 0 Then
            Radio壁複仕様18.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様18, Messages.juw & SharedState.KabeYoso(17, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(17, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(17, 2))
        Else
            Radio壁複仕様18.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様18, "")
        End If

        ' Row 18 drives Radio壁複仕様19, the second to last of the numbered buttons.
        If Val(SharedState.KabeYoso(18, 6)) > 0 Then
            Radio壁複仕様19.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様19, Messages.juw & SharedState.KabeYoso(18, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(18, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(18, 2))
        Else
            Radio壁複仕様19.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様19, "")
        End If

        ' Row 19 is the last row served by a numbered button. After this block, Radio壁複仕様01 to 20
        ' have each been set from rows 0 to 19.
        If Val(SharedState.KabeYoso(19, 6)) > 0 Then
            Radio壁複仕様20.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様20, Messages.juw & SharedState.KabeYoso(19, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(19, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(19, 2))
        Else
            Radio壁複仕様20.Enabled = False
            ' A disabled Radio壁複仕様20 leaves rows 0 to 18 unaffected, since no block checks whether
            ' earlier rows were defined.
            ToolTip2.SetToolTip(Radio壁複仕様20, "")
        End If

        ' From row 20 the buttons switch from numbers to letters: row 20 drives A and row 39
        ' drives T. Only the literal index in each block ties a row to its button, so adding or
        ' reordering rows means editing these indices by hand.
        If Val(SharedState.KabeYoso(20, 6)) > 0 Then
            ' A letter's row is 20 plus its position counted from A as 0. A is position 0, so it
            ' reads row 20.
            Radio壁複仕様A.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様A, Messages.juw & SharedState.KabeYoso(20, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(20, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(20, 2))
        Else
            Radio壁複仕様A.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様A, "")
        End If

        ' B is position 1, so 20 + 1 gives row 21.
        If Val(SharedState.KabeYoso(21, 6)) > 0 Then
            Radio壁複仕様B.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様B, Messages.juw & SharedState.KabeYoso(21, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(21, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(21, 2))
        Else
            Radio壁複仕様B.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様B, "")
        End If

        ' C is position 2, so it reads row 22.
        If Val(SharedState.KabeYoso(22, 6)) > 0 Then
            Radio壁複仕様C.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様C, Messages.juw & SharedState.KabeYoso(22, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(22, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(22, 2))
        Else
            Radio壁複仕様C.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様C, "")
        End If

        If Val(SharedState.KabeYoso(23, 6)) > 0 Then
            Radio壁複仕様D.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様D, Messages.juw & SharedState.KabeYoso(23, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(23, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(23, 2))
        Else
            Radio壁複仕様D.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様D, "")
        End If

        ' E is position 4, so 20 + 4 gives row 24 for Radio壁複仕様E.
        If Val(SharedState.KabeYoso(24, 6)) > 0 Then
            Radio壁複仕様E.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様E, Messages.juw & SharedState.KabeYoso(24, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(24, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(24, 2))
        Else
            Radio壁複仕様E.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様E, "")
        End If

        If Val(SharedState.KabeYoso(25, 6)) > 0 Then
            Radio壁複仕様F.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様F, Messages.juw & SharedState.KabeYoso(25, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(25, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(25, 2))
        Else
            Radio壁複仕様F.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様F, "")
        End If

        If Val(SharedState.KabeYoso(26, 6)) > 0 Then
            Radio壁複仕様G.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様G, Messages.juw & SharedState.KabeYoso(26, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(26, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(26, 2))
        Else
            Radio壁複仕様G.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様G, "")
        End If

        If Val(SharedState.KabeYoso(27, 6)) > 0 Then
            Radio壁複仕様H.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様H, Messages.juw & SharedState.KabeYoso(27, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(27, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(27, 2))
        Else
            Radio壁複仕様H.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様H, "")
        End If

        If Val(SharedState.KabeYoso(28, 6)) > 0 Then
            Radio壁複仕様I.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様I, Messages.juw & SharedState.KabeYoso(28, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(28, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(28, 2))
        Else
            Radio壁複仕様I.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様I, "")
        End If

        If Val(SharedState.KabeYoso(29, 6)) > 0 Then
            Radio壁複仕様J.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様J, Messages.juw & SharedState.KabeYoso(29, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(29, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(29, 2))
        Else
            Radio壁複仕様J.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様J, "")
        End If

        ' K is position 10, so 20 + 10 gives row 30 for Radio壁複仕様K.
        If Val(SharedState.KabeYoso(30, 6)) > 0 Then
            Radio壁複仕様K.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様K, Messages.juw & SharedState.KabeYoso(30, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(30, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(30, 2))
        Else
            Radio壁複仕様K.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様K, "")
        End If

        If Val(SharedState.KabeYoso(31, 6)) > 0 Then
            Radio壁複仕様L.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様L, Messages.juw & SharedState.KabeYoso(31, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(31, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(31, 2))
        Else
            Radio壁複仕様L.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様L, "")
        End If

        ' M is position 12, so it reads row 32.
        If Val(SharedState.KabeYoso(32, 6)) > 0 Then
            Radio壁複仕様M.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様M, Messages.juw & SharedState.KabeYoso(32, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(32, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(32, 2))
        Else
            Radio壁複仕様M.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様M, "")
        End If

        If Val(SharedState.KabeYoso(33, 6)) > 0 Then
            Radio壁複仕様N.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様N, Messages.juw & SharedState.KabeYoso(33, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(33, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(33, 2))
        Else
            Radio壁複仕様N.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様N, "")
        End If

        ' O is position 14, so it reads row 34. The letter O gets its own button like every other
        ' letter from A to T.
        If Val(SharedState.KabeYoso(34, 6)) > 0 Then
            Radio壁複仕様O.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様O, Messages.juw & SharedState.KabeYoso(34, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(34, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(34, 2))
        Else
            Radio壁複仕様O.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様O, "")
        End If

        If Val(SharedState.KabeYoso(35, 6)) > 0 Then
            Radio壁複仕様P.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様P, Messages.juw & SharedState.KabeYoso(35, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(35, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(35, 2))
        Else
            Radio壁複仕様P.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様P, "")
        End If

        ' Q is position 16, so it reads row 36.
        If Val(SharedState.KabeYoso(36, 6)) > 0 Then
            Radio壁複仕様Q.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様Q, Messages.juw & SharedState.KabeYoso(36, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(36, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(36, 2))
        Else
            Radio壁複仕様Q.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様Q, "")
        End If

        If Val(SharedState.KabeYoso(37, 6)) > 0 Then
            Radio壁複仕様R.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様R, Messages.juw & SharedState.KabeYoso(37, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(37, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(37, 2))
        Else
            Radio壁複仕様R.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様R, "")
        End If

        ' S is position 18, so 20 + 18 gives row 38 for Radio壁複仕様S.
        If Val(SharedState.KabeYoso(38, 6)) > 0 Then
            Radio壁複仕様S.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様S, Messages.juw & SharedState.KabeYoso(38, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(38, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(38, 2))
        Else
            Radio壁複仕様S.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様S, "")
        End If

        ' Last row read is index 39. Any row beyond it is ignored here, so a further specification
        ' needs its own button and block.
        If Val(SharedState.KabeYoso(39, 6)) > 0 Then
            ' T is position 19, the twentieth letter, so 20 + 19 gives row 39. This is the highest
            ' index the method reads.
            Radio壁複仕様T.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様T, Messages.juw & SharedState.KabeYoso(39, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(39, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(39, 2))
        Else
            Radio壁複仕様T.Enabled = False
            ' This is the last write in the method. No code after this block reads KabeYoso, so
            ' row 39 decides only the state of Radio壁複仕様T.
            ToolTip2.SetToolTip(Radio壁複仕様T, "")
        End If


    End Sub

End Class
End Namespace
