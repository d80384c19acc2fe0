Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables or disables the forty wall-type radio buttons from SharedState.KabeYoso and rewrites
    ''' each button's tooltip. Each row drives one button. Rows 0 to 19 go to RadioButton壁01 to 壁20,
    ''' and rows 20 to 39 go to 特殊A to 特殊T. Column 6 decides whether a row is defined, and columns
    ''' 0, 1 and 2 fill the tooltip. KabeYoso therefore needs at least 40 rows and 7 columns. If an
    ''' index is missing, it throws there and the buttons after it are not updated. Every button is
    ''' written on each call, so calling this again after the table changes leaves no button in an
    ''' earlier state.
    ''' </summary>
    Private Sub UpdateWallTooltips()

        '壁種類
        If Val(SharedState.KabeYoso(0, 6)) > 0 Then
            ' Val reads only the leading number and returns 0 for empty or non-numeric text. A row
            ' therefore counts as defined only when column 6 starts with a positive number. For
            ' example, "1.5" enables the button, while "0", "", "-2" and "abc" disable it. Val
            ' takes only the period as a decimal point, so "0,5" reads as 0 and disables the
            ' button.
            RadioButton壁01.Enabled = True
            ' The tooltip joins three fixed message parts with columns 0, 1 and 2 of the same row,
            ' in that order. Messages.imb follows column 0 and column 1 but not column 2. An empty
            ' column leaves its label with nothing after it.
            ToolTip2.SetToolTip(RadioButton壁01, Messages.juw & SharedState.KabeYoso(0, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(0, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(0, 2))
        Else
            ' Disabling alone would keep the tooltip text set on an earlier call, so the tooltip
            ' is cleared as well.
            RadioButton壁01.Enabled = False
            ' An empty string removes this control's tooltip. A wall type that was defined before
            ' and has since been cleared then no longer shows its old name.
            ToolTip2.SetToolTip(RadioButton壁01, "")
        End If
        ' Each block below repeats the rule for row 0 with the next row index. Up to
        ' RadioButton壁20, the button number is the row index plus one.
        If Val(SharedState.KabeYoso(1, 6)) > 0 Then
            ' Row 1 drives RadioButton壁02. Whether a row is enabled does not depend on any other
            ' row, so gaps are allowed: if column 6 of row 0 holds "0" and column 6 of row 1 holds
            ' "3", 壁01 is disabled while 壁02 is enabled.
            RadioButton壁02.Enabled = True
            ' The text is rebuilt from the table's current contents on each call and is not kept
            ' between calls, so a value changed in columns 0 to 2 appears the next time this
            ' method runs.
            ToolTip2.SetToolTip(RadioButton壁02, Messages.juw & SharedState.KabeYoso(1, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(1, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(1, 2))
        Else
            ' Setting Enabled to False does not change the Checked property. A button that was
            ' selected before its row was cleared therefore stays checked while it is greyed out,
            ' and this method never touches Checked.
            RadioButton壁02.Enabled = False
            ' ToolTip2 keeps one text per control, so this call replaces whatever text row 1 set
            ' on an earlier call rather than adding to it.
            ToolTip2.SetToolTip(RadioButton壁02, "")
        End If
        ' Val stops at the first character it cannot read as part of a number. So "2m" in column 6
        ' reads as 2 and enables RadioButton壁03, and "1,000" reads as 1 and enables it too.
        If Val(SharedState.KabeYoso(2, 6)) > 0 Then
            RadioButton壁03.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁03, Messages.juw & SharedState.KabeYoso(2, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(2, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(2, 2))
        Else
            RadioButton壁03.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁03, "")
        End If
        ' Val skips spaces anywhere in the text, so " 1 0" reads as 10 and enables RadioButton壁04.
        ' A column that holds only spaces reads as 0 and disables it.
        If Val(SharedState.KabeYoso(3, 6)) > 0 Then
            RadioButton壁04.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁04, Messages.juw & SharedState.KabeYoso(3, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(3, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(3, 2))
        Else
            RadioButton壁04.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁04, "")
        End If
        ' Val also reads exponent forms and a bare leading point. "1E2" reads as 100 and ".5"
        ' reads as 0.5; both are above 0, so either one enables RadioButton壁05.
        If Val(SharedState.KabeYoso(4, 6)) > 0 Then
            RadioButton壁05.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁05, Messages.juw & SharedState.KabeYoso(4, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(4, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(4, 2))
        Else
            RadioButton壁05.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁05, "")
        End If
        ' Val returns a Double and the test is a strict greater-than. So even "0.001" enables
        ' RadioButton壁06, while "-0" and "0.0" both read as 0 and disable it.
        If Val(SharedState.KabeYoso(5, 6)) > 0 Then
            RadioButton壁06.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁06, Messages.juw & SharedState.KabeYoso(5, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(5, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(5, 2))
        Else
            RadioButton壁06.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁06, "")
        End If
        ' A leading plus sign is accepted, so "+4" reads as 4 and enables RadioButton壁07 just as
        ' "4" does.
        If Val(SharedState.KabeYoso(6, 6)) > 0 Then
            RadioButton壁07.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁07, Messages.juw & SharedState.KabeYoso(6, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(6, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(6, 2))
        Else
            RadioButton壁07.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁07, "")
        End If
        ' Only column 6 decides the state, and columns 0 to 2 are never checked. A row with "1" in
        ' column 6 and nothing in columns 0 to 2 still enables RadioButton壁08, and its tooltip is
        ' made of the fixed message parts alone.
        If Val(SharedState.KabeYoso(7, 6)) > 0 Then
            RadioButton壁08.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁08, Messages.juw & SharedState.KabeYoso(7, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(7, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(7, 2))
        Else
            RadioButton壁08.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁08, "")
        End If
        ' Row 8 feeds RadioButton壁09, and the next block sends row 9 to 壁10. When a block is added
        ' or moved, its row index must be one less than the two-digit button number.
        If Val(SharedState.KabeYoso(8, 6)) > 0 Then
            RadioButton壁09.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁09, Messages.juw & SharedState.KabeYoso(8, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(8, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(8, 2))
        Else
            RadioButton壁09.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁09, "")
        End If
        ' Any value above 0 counts the same and the size of the number is not used. Column 6
        ' holding 0.5, 1 or 10 gives the same enabled RadioButton壁10 with the same tooltip.
        If Val(SharedState.KabeYoso(9, 6)) > 0 Then
            RadioButton壁10.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁10, Messages.juw & SharedState.KabeYoso(9, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(9, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(9, 2))
        Else
            RadioButton壁10.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁10, "")
        End If
        ' Row 10 feeds 壁11. An index that is off by one raises no error. The button would simply
        ' show another row's state and tooltip.
        If Val(SharedState.KabeYoso(10, 6)) > 0 Then
            RadioButton壁11.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁11, Messages.juw & SharedState.KabeYoso(10, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(10, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(10, 2))
        Else
            RadioButton壁11.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁11, "")
        End If


        ' Each block reads column 6 before anything else in its row. If row 11 cannot be read, the
        ' exception comes from the test itself, so RadioButton壁12 keeps both its earlier enabled
        ' state and its earlier tooltip.
        If Val(SharedState.KabeYoso(11, 6)) > 0 Then
            RadioButton壁12.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁12, Messages.juw & SharedState.KabeYoso(11, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(11, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(11, 2))
        Else
            RadioButton壁12.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁12, "")
        End If

        ' The blocks run strictly in row order. While this method is running, the buttons already
        ' passed reflect the current table and the ones still ahead keep what they had.
        If Val(SharedState.KabeYoso(12, 6)) > 0 Then
            RadioButton壁13.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁13, Messages.juw & SharedState.KabeYoso(12, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(12, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(12, 2))
        Else
            RadioButton壁13.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁13, "")
        End If

        ' All forty buttons share the one ToolTip2 component. Any setting on that component, such
        ' as its display delays, therefore applies to every tooltip written here, not only to this
        ' button's.
        If Val(SharedState.KabeYoso(13, 6)) > 0 Then
            RadioButton壁14.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁14, Messages.juw & SharedState.KabeYoso(13, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(13, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(13, 2))
        Else
            RadioButton壁14.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁14, "")
        End If
        If Val(SharedState.KabeYoso(14, 6)) > 0 Then
            RadioButton壁15.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁15, Messages.juw & SharedState.KabeYoso(14, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(14, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(14, 2))
        Else
            RadioButton壁15.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁15, "")
        End If
        ' Row 15 feeds 壁16. Text from columns 0 to 2 is joined as stored, with no trimming, so
        ' leading or trailing spaces in a value also appear in the tooltip text.
        If Val(SharedState.KabeYoso(15, 6)) > 0 Then
            RadioButton壁16.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁16, Messages.juw & SharedState.KabeYoso(15, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(15, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(15, 2))
        Else
            RadioButton壁16.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁16, "")
        End If
        ' Row 16 feeds 壁17. A value such as "3x4" in column 6 reads as 3 because Val stops at the
        ' x, so it still enables the button.
        If Val(SharedState.KabeYoso(16, 6)) > 0 Then
            RadioButton壁17.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁17, Messages.juw & SharedState.KabeYoso(16, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(16, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(16, 2))
        Else
            RadioButton壁17.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁17, "")
        End If

        ' Every branch writes both Enabled and the tooltip, never one without the other. After
        ' this block, a disabled RadioButton壁18 always has an empty tooltip and an enabled one
        ' always has the joined text.
        If Val(SharedState.KabeYoso(17, 6)) > 0 Then
            RadioButton壁18.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁18, Messages.juw & SharedState.KabeYoso(17, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(17, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(17, 2))
        Else
            RadioButton壁18.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁18, "")
        End If

        If Val(SharedState.KabeYoso(18, 6)) > 0 Then
            RadioButton壁19.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁19, Messages.juw & SharedState.KabeYoso(18, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(18, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(18, 2))
        Else
            RadioButton壁19.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁19, "")
        End If
        ' Row 19 is the last ordinary wall type. The next block starts the lettered buttons.
        If Val(SharedState.KabeYoso(19, 6)) > 0 Then
            RadioButton壁20.Enabled = True
            ToolTip2.SetToolTip(RadioButton壁20, Messages.juw & SharedState.KabeYoso(19, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(19, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(19, 2))
        Else
            RadioButton壁20.Enabled = False
            ToolTip2.SetToolTip(RadioButton壁20, "")
        End If
        ' From row 20 on, the rows drive the 特殊 buttons, from A for row 20 up to T for row 39. The
        ' test on column 6 and the tooltip layout are the same as for the numbered buttons.
        If Val(SharedState.KabeYoso(20, 6)) > 0 Then
            ' The letter comes from the row index minus 20, counting from A as 0. Row 20 gives 0,
            ' which is A, and row 25 gives 5, which is F.
            RadioButton特殊A.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊A, Messages.juw & SharedState.KabeYoso(20, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(20, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(20, 2))
        Else
            RadioButton特殊A.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊A, "")
        End If
        If Val(SharedState.KabeYoso(21, 6)) > 0 Then
            ' Row 21 minus 20 is 1, the second letter, so row 21 feeds RadioButton特殊B.
            RadioButton特殊B.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊B, Messages.juw & SharedState.KabeYoso(21, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(21, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(21, 2))
        Else
            RadioButton特殊B.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊B, "")
        End If


        ' Row 22 feeds 特殊C. A lettered row with "0" in column 6 disables its button in the same
        ' way as a numbered row, and nothing here treats the lettered buttons as always available.
        If Val(SharedState.KabeYoso(22, 6)) > 0 Then
            RadioButton特殊C.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊C, Messages.juw & SharedState.KabeYoso(22, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(22, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(22, 2))
        Else
            RadioButton特殊C.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊C, "")
        End If
        If Val(SharedState.KabeYoso(23, 6)) > 0 Then
            RadioButton特殊D.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊D, Messages.juw & SharedState.KabeYoso(23, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(23, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(23, 2))
        Else
            RadioButton特殊D.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊D, "")
        End If
        ' Row 24 minus 20 is 4, and counting from A as 0 gives E, so row 24 feeds 特殊E.
        If Val(SharedState.KabeYoso(24, 6)) > 0 Then
            RadioButton特殊E.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊E, Messages.juw & SharedState.KabeYoso(24, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(24, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(24, 2))
        Else
            RadioButton特殊E.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊E, "")
        End If
        If Val(SharedState.KabeYoso(25, 6)) > 0 Then
            RadioButton特殊F.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊F, Messages.juw & SharedState.KabeYoso(25, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(25, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(25, 2))
        Else
            RadioButton特殊F.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊F, "")
        End If
        ' Rows 26, 27 and 28 feed G, H and I. The letters run in plain alphabetical order with
        ' none skipped, so I, the ninth letter, sits at row 28.
        If Val(SharedState.KabeYoso(26, 6)) > 0 Then
            RadioButton特殊G.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊G, Messages.juw & SharedState.KabeYoso(26, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(26, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(26, 2))
        Else
            RadioButton特殊G.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊G, "")
        End If

        If Val(SharedState.KabeYoso(27, 6)) > 0 Then
            RadioButton特殊H.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊H, Messages.juw & SharedState.KabeYoso(27, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(27, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(27, 2))
        Else
            RadioButton特殊H.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊H, "")
        End If

        If Val(SharedState.KabeYoso(28, 6)) > 0 Then
            RadioButton特殊I.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊I, Messages.juw & SharedState.KabeYoso(28, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(28, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(28, 2))
        Else
            RadioButton特殊I.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊I, "")
        End If

        If Val(SharedState.KabeYoso(29, 6)) > 0 Then
            RadioButton特殊J.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊J, Messages.juw & SharedState.KabeYoso(29, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(29, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(29, 2))
        Else
            RadioButton特殊J.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊J, "")
        End If
        ' Row 30 minus 20 is 10, the eleventh letter, K. The button is not built from the index.
        ' Each block names its control directly, so renaming a control means editing its block.
        If Val(SharedState.KabeYoso(30, 6)) > 0 Then
            RadioButton特殊K.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊K, Messages.juw & SharedState.KabeYoso(30, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(30, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(30, 2))
        Else
            RadioButton特殊K.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊K, "")
        End If

        ' Row 31 feeds 特殊L, and rows 30 to 33 run K, L, M and N in that order.
        If Val(SharedState.KabeYoso(31, 6)) > 0 Then
            RadioButton特殊L.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊L, Messages.juw & SharedState.KabeYoso(31, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(31, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(31, 2))
        Else
            RadioButton特殊L.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊L, "")
        End If
        If Val(SharedState.KabeYoso(32, 6)) > 0 Then
            RadioButton特殊M.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊M, Messages.juw & SharedState.KabeYoso(32, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(32, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(32, 2))
        Else
            RadioButton特殊M.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊M, "")
        End If
        If Val(SharedState.KabeYoso(33, 6)) > 0 Then
            RadioButton特殊N.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊N, Messages.juw & SharedState.KabeYoso(33, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(33, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(33, 2))
        Else
            RadioButton特殊N.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊N, "")
        End If
        ' Row 34 minus 20 is 14, the fifteenth letter, so this block drives RadioButton特殊O. That
        ' is the letter O, not the digit zero.
        If Val(SharedState.KabeYoso(34, 6)) > 0 Then
            RadioButton特殊O.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊O, Messages.juw & SharedState.KabeYoso(34, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(34, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(34, 2))
        Else
            RadioButton特殊O.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊O, "")
        End If
        ' Row 35 feeds 特殊P, which comes after O at row 34 and before Q at row 36.
        If Val(SharedState.KabeYoso(35, 6)) > 0 Then
            RadioButton特殊P.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊P, Messages.juw & SharedState.KabeYoso(35, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(35, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(35, 2))
        Else
            RadioButton特殊P.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊P, "")
        End If

        ' Row 36 feeds 特殊Q. Within this method, whether a cleared tooltip comes back depends only
        ' on column 6. Once a later call finds a positive value, the enabled branch writes the
        ' text again.
        If Val(SharedState.KabeYoso(36, 6)) > 0 Then
            RadioButton特殊Q.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊Q, Messages.juw & SharedState.KabeYoso(36, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(36, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(36, 2))
        Else
            RadioButton特殊Q.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊Q, "")
        End If
        If Val(SharedState.KabeYoso(37, 6)) > 0 Then
            RadioButton特殊R.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊R, Messages.juw & SharedState.KabeYoso(37, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(37, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(37, 2))
        Else
            RadioButton特殊R.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊R, "")
        End If

        ' Row 38 minus 20 is 18, the nineteenth letter, S.
        If Val(SharedState.KabeYoso(38, 6)) > 0 Then
            RadioButton特殊S.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊S, Messages.juw & SharedState.KabeYoso(38, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(38, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(38, 2))
        Else
            RadioButton特殊S.Enabled = False
            ToolTip2.SetToolTip(RadioButton特殊S, "")
        End If

        ' Row 39 is the last row read here. Any row past it in KabeYoso has no button and does not
        ' affect the screen. A new button needs its own block with the next row index.
        If Val(SharedState.KabeYoso(39, 6)) > 0 Then
            ' Row 39 minus 20 is 19, the twentieth letter, T. The twenty lettered buttons
            ' therefore use rows 20 to 39, and all forty buttons together use rows 0 to 39 with no
            ' row skipped or used twice.
            RadioButton特殊T.Enabled = True
            ToolTip2.SetToolTip(RadioButton特殊T, Messages.juw & SharedState.KabeYoso(39, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(39, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(39, 2))
        Else
            RadioButton特殊T.Enabled = False
            ' This is the method's last write. Once it returns, each of the forty buttons matches
            ' the table as it was read during this call.
            ToolTip2.SetToolTip(RadioButton特殊T, "")
        End If


    End Sub
End Class
End Namespace
