Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when any of the twenty copy buttons Ａ to Ｔ is clicked. The clicked
    ''' button names the copy source. The method locks the menus and input areas and offers all 40
    ''' KabeYoso rows as targets, enabling only rows that are defined and are not the source.
    ''' Nothing in this method enables the locked controls again.
    ''' </summary>
    Private Sub BeginWallSpecCopy(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button壁複写Ａ.Click, Button壁複写Ｂ.Click, Button壁複写Ｃ.Click, Button壁複写Ｄ.Click, Button壁複写Ｅ.Click, Button壁複写Ｆ.Click, Button壁複写Ｇ.Click, Button壁複写Ｈ.Click, Button壁複写Ｉ.Click, Button壁複写Ｊ.Click, Button壁複写Ｋ.Click, Button壁複写Ｌ.Click, Button壁複写Ｍ.Click, Button壁複写Ｎ.Click, Button壁複写Ｏ.Click, Button壁複写Ｐ.Click, Button壁複写Ｑ.Click, Button壁複写Ｒ.Click, Button壁複写Ｓ.Click, Button壁複写Ｔ.Click

        ' IsCopyMode is cleared at every opening, before any target has been chosen.
        IsCopyMode = False

        ' SelectedRow is the 1-based number of the source row: the value read from the clicked
        ' button plus ItemOffset. The property is read by name at run time, so the compiler does
        ' not check that each of the twenty buttons has it, and a sender without it makes
        ' CallByName throw. Example: a sum of 21 makes KabeYoso row 20 the source, and Radio壁複仕様A
        ' is the radio left disabled further down.
        SelectedRow = CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset

        ' The caption label is made visible here, and its text is chosen below from the source
        ' row.
        Label壁仕設複写.Visible = True
        ' Each line recomputes the same sum as SelectedRow. Minus one, it is the zero-based row
        ' index 0 to 39, and each index picks its own caption. If the sum falls outside 1 to 40,
        ' no line matches and the label keeps whatever text it had from an earlier opening.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 0 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwn()
        ' Each caption test is its own If, not part of an ElseIf chain. All forty tests run, and
        ' the button property is read forty more times on every click. When it gives the same
        ' value on each read, at most one line matches. Example: a sum of 2 gives index 1 here and
        ' picks nwo().
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 1 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwo()
        ' Index 2 comes from a sum of 3. SelectedRow 3 later disables radio 03, so this caption
        ' and the disabled radio name the same row whenever the property reads alike each time.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 2 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwp()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 3 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwq()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 4 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwr()
        ' CallByName returns an Object, and adding ItemOffset to it is resolved at run time. The
        ' value only has to convert to a number when the line runs. A value that cannot convert
        ' would already have thrown at the SelectedRow line, before any caption test is reached.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 5 Then Label壁仕設複写.Text = StructuralCalc.Messages.nws()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 6 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwt()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 7 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwu()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 8 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwv()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 9 Then Label壁仕設複写.Text = StructuralCalc.Messages.nww()
        ' Index 10 is the eleventh row and is still in the numbered half. Its caption comes from
        ' nwx(), and its target is radio 11.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 10 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwx()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 11 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwy()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 12 Then Label壁仕設複写.Text = StructuralCalc.Messages.nwz()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 13 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxa()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 14 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxb()
        ' Index 14 is KabeYoso row 14 and radio 15. The caption chosen here and the radio disabled
        ' later both come from the same sum read from the clicked button.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 15 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxc()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 16 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxd()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 17 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxe()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 18 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxf()
        ' Index 19 is the last row of the numbered half, paired with radio 20. The next line,
        ' index 20, is the first row paired with a lettered radio.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 19 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxg()
        ' Index 20 corresponds to SelectedRow 21, so this caption goes with radio A. Radio A is
        ' the one the source checks disable for that value.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 20 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxh()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 21 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxi()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 22 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxj()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 23 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxk()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 24 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxl()
        ' The Messages methods are taken in name order: nwn() for index 0, past nwz() at index 12,
        ' into nxa() at index 13, and on to nya() at index 39.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 25 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxm()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 26 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxn()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 27 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxo()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 28 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxp()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 29 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxq()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 30 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxr()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 31 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxs()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 32 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxt()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 33 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxu()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 34 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxv()
        ' Index 35 pairs with radio P, the sixteenth lettered radio, and with SelectedRow 36 in
        ' the source checks below.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 35 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxw()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 36 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxx()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 37 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxy()
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 38 Then Label壁仕設複写.Text = StructuralCalc.Messages.nxz()
        ' Index 39 is the last row handled here. A sum of 41 or more, or of 0 or less, leaves the
        ' earlier text in place, even though the label was already made visible above.
        If CallByName(sender, StructuralCalc.Messages.ilo(), CallType.Get) + ItemOffset - 1 = 39 Then Label壁仕設複写.Text = StructuralCalc.Messages.nya()

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' From here on the menus, both group boxes, the input panel, the tool strip and the tab
        ' control are disabled, so only the copy panel stays usable.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' Lets pending window messages, including repaints, run now. This way the menus and group
        ' boxes already show as disabled before the long setup below. The input panel, tool strip
        ' and tab control are disabled only after this call.
        Application.DoEvents()

        ' This is set after DoEvents. During that call, clicks already queued for the input panel,
        ' the tool strip or the tab control can still be handled, because those controls are still
        ' enabled.
        Panel入力状態.Enabled = False
        ' Disabling the tool strip blocks input to all of its items in one step, without setting
        ' each item on its own.
        ToolStrip1.Enabled = False

        ' Disabling the tab control also blocks every page and the controls on it. The selected
        ' tab is left as it is, since nothing here changes it.
        TabControl1.Enabled = False

        ' GroupBox38 is hidden rather than disabled, and no line in this method shows it again.
        GroupBox38.Visible = False

        ' All 40 targets are unchecked first, so a target picked in an earlier opening is not
        ' still selected when the panel appears.
        Radio壁複仕様01.Checked = False
        ' Radios are unchecked before their Enabled state is decided, and all forty are reset,
        ' disabled ones included. A radio that ends up disabled can still hold a Checked value
        ' from before. Setting Checked to False on a radio that was checked raises its
        ' CheckedChanged event, which then runs with IsCopyMode already False.
        Radio壁複仕様02.Checked = False
        Radio壁複仕様03.Checked = False
        Radio壁複仕様04.Checked = False
        Radio壁複仕様05.Checked = False
        Radio壁複仕様06.Checked = False
        Radio壁複仕様07.Checked = False
        Radio壁複仕様08.Checked = False
        Radio壁複仕様09.Checked = False
        Radio壁複仕様10.Checked = False
        Radio壁複仕様11.Checked = False
        Radio壁複仕様12.Checked = False
        Radio壁複仕様13.Checked = False
        Radio壁複仕様14.Checked = False
        Radio壁複仕様15.Checked = False
        Radio壁複仕様16.Checked = False
        Radio壁複仕様17.Checked = False
        Radio壁複仕様18.Checked = False
        Radio壁複仕様19.Checked = False
        Radio壁複仕様20.Checked = False
        ' Radio A is unchecked in the same pass as the numbered radios. It is the target that
        ' stands for KabeYoso row 20.
        Radio壁複仕様A.Checked = False
        Radio壁複仕様B.Checked = False
        Radio壁複仕様C.Checked = False
        Radio壁複仕様D.Checked = False
        Radio壁複仕様E.Checked = False
        Radio壁複仕様F.Checked = False
        Radio壁複仕様G.Checked = False
        Radio壁複仕様H.Checked = False
        Radio壁複仕様I.Checked = False
        Radio壁複仕様J.Checked = False
        Radio壁複仕様K.Checked = False
        Radio壁複仕様L.Checked = False
        Radio壁複仕様M.Checked = False
        Radio壁複仕様N.Checked = False
        Radio壁複仕様O.Checked = False
        Radio壁複仕様P.Checked = False
        Radio壁複仕様Q.Checked = False
        Radio壁複仕様R.Checked = False
        Radio壁複仕様S.Checked = False
        Radio壁複仕様T.Checked = False

        ' A row is a copy target only when Val of column 6 is above zero. Val reads a leading
        ' number and gives 0 for an empty or non-numeric string, so blank rows, zero and negative
        ' values all leave the radio disabled. Rows 0 to 19 map to radios 01 to 20, and rows 20 to
        ' 39 map to radios A to T. The source checks below use the same order.
        If Val(StructuralCalc.SharedState.KabeYoso(0, 6)) > 0 Then
            ' Enabled is set to True as well as to False on each opening. A radio that was the
            ' source, or an undefined row, in an earlier opening becomes selectable again here
            ' once its row has a positive value.
            Radio壁複仕様01.Enabled = True
            ' The tooltip joins columns 0, 1 and 2 of the row as stored, with the captions from
            ' Messages between them, so a target's details can be seen before it is chosen.
            ToolTip2.SetToolTip(Radio壁複仕様01, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(0, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(0, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(0, 2))
        Else
            Radio壁複仕様01.Enabled = False
            ' The empty text replaces any tip this radio received in an earlier opening, when the
            ' row was still defined.
            ToolTip2.SetToolTip(Radio壁複仕様01, "")
        End If
        ' Val skips spaces and stops at the first character it cannot read. A column 6 text of "
        ' 12 cm" gives 12 and enables radio 02, while "cm 12" gives 0 and disables it.
        If Val(StructuralCalc.SharedState.KabeYoso(1, 6)) > 0 Then
            Radio壁複仕様02.Enabled = True
            ' The & operator turns Nothing into an empty string. An unset column 0, 1 or 2
            ' therefore leaves only the captions side by side instead of throwing.
            ToolTip2.SetToolTip(Radio壁複仕様02, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(1, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(1, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(1, 2))
        Else
            Radio壁複仕様02.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様02, "")
        End If
        ' Val also reads a decimal point and a sign. "0.5" enables radio 03, while "-3" and "0"
        ' give values not above zero and disable it.
        If Val(StructuralCalc.SharedState.KabeYoso(2, 6)) > 0 Then
            Radio壁複仕様03.Enabled = True
            ' The same imb() value is placed after column 0 and after column 1. Each of the three
            ' columns follows its own lead-in from juw(), kxm() and kxn().
            ToolTip2.SetToolTip(Radio壁複仕様03, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(2, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(2, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(2, 2))
        Else
            Radio壁複仕様03.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様03, "")
        End If
        ' Val reads the text "&H10" as hexadecimal and returns 16. Such a value in column 6 counts
        ' as defined and enables radio 04.
        If Val(StructuralCalc.SharedState.KabeYoso(3, 6)) > 0 Then
            Radio壁複仕様04.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様04, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(3, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(3, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(3, 2))
        Else
            Radio壁複仕様04.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様04, "")
        End If
        ' Spaces between digits are skipped, so "1 0" reads as 10. A comma ends the number, so
        ' "1,5" reads as 1. Both are above zero and enable radio 05.
        If Val(StructuralCalc.SharedState.KabeYoso(4, 6)) > 0 Then
            Radio壁複仕様05.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様05, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(4, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(4, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(4, 2))
        Else
            Radio壁複仕様05.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様05, "")
        End If
        ' Only column 6 decides whether radio 06 is offered. Columns 0 to 2 are shown in its
        ' tooltip but never tested, so a row with an empty column 0 still becomes a target when
        ' column 6 is positive.
        If Val(StructuralCalc.SharedState.KabeYoso(5, 6)) > 0 Then
            Radio壁複仕様06.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様06, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(5, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(5, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(5, 2))
        Else
            Radio壁複仕様06.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様06, "")
        End If
        ' The result depends on the data as it stands at this click. Changing row 6's column 6
        ' between two openings changes whether radio 07 is offered.
        If Val(StructuralCalc.SharedState.KabeYoso(6, 6)) > 0 Then
            Radio壁複仕様07.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様07, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(6, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(6, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(6, 2))
        Else
            Radio壁複仕様07.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様07, "")
        End If
        ' Val also reads an exponent, so "1E-3" gives 0.001 and enables radio 08. "E3" begins with
        ' a letter and gives 0.
        If Val(StructuralCalc.SharedState.KabeYoso(7, 6)) > 0 Then
            Radio壁複仕様08.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様08, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(7, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(7, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(7, 2))
        Else
            Radio壁複仕様08.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様08, "")
        End If
        ' Only columns 6, 0, 1 and 2 of each row are read. No other column of KabeYoso is touched
        ' anywhere in this method.
        If Val(StructuralCalc.SharedState.KabeYoso(8, 6)) > 0 Then
            Radio壁複仕様09.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様09, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(8, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(8, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(8, 2))
        Else
            Radio壁複仕様09.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様09, "")
        End If
        ' Row 9 ends the first ten rows, but the numbered radios run on to 20 before the lettered
        ' set begins. The split between the two sets is at twenty, not ten.
        If Val(StructuralCalc.SharedState.KabeYoso(9, 6)) > 0 Then
            Radio壁複仕様10.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様10, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(9, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(9, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(9, 2))
        Else
            Radio壁複仕様10.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様10, "")
        End If
        ' From here the radio number is the row plus one, written with two digits, so row 10 maps
        ' to radio 11, not radio 10.
        If Val(StructuralCalc.SharedState.KabeYoso(10, 6)) > 0 Then
            Radio壁複仕様11.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様11, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(10, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(10, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(10, 2))
        Else
            Radio壁複仕様11.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様11, "")
        End If
        ' Values such as "0.0" or "000" still read as zero, so radio 12 stays disabled for those
        ' just as for a blank cell.
        If Val(StructuralCalc.SharedState.KabeYoso(11, 6)) > 0 Then
            Radio壁複仕様12.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様12, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(11, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(11, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(11, 2))
        Else
            Radio壁複仕様12.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様12, "")
        End If
        ' Row 12 is tested by its own If, with no shared loop. Changing the threshold means
        ' editing each of the forty tests alike.
        If Val(StructuralCalc.SharedState.KabeYoso(12, 6)) > 0 Then
            Radio壁複仕様13.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様13, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(12, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(12, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(12, 2))
        Else
            Radio壁複仕様13.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様13, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(13, 6)) > 0 Then
            Radio壁複仕様14.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様14, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(13, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(13, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(13, 2))
        Else
            Radio壁複仕様14.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様14, "")
        End If
        ' A row whose column 6 reads above zero enables radio 15 even when it is the source. The
        ' source test further down turns it off again for SelectedRow 15.
        If Val(StructuralCalc.SharedState.KabeYoso(14, 6)) > 0 Then
            Radio壁複仕様15.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様15, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(14, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(14, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(14, 2))
        Else
            Radio壁複仕様15.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様15, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(15, 6)) > 0 Then
            Radio壁複仕様16.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様16, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(15, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(15, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(15, 2))
        Else
            Radio壁複仕様16.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様16, "")
        End If
        ' Example: with SelectedRow 17 and row 16 defined, this block enables radio 17 and sets
        ' its tooltip. The later source check then disables the radio, but its tooltip stays set.
        If Val(StructuralCalc.SharedState.KabeYoso(16, 6)) > 0 Then
            Radio壁複仕様17.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様17, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(16, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(16, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(16, 2))
        Else
            Radio壁複仕様17.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様17, "")
        End If
        ' Radio 18 shows the columns of row 17 in its tooltip. For every numbered radio, the row
        ' index is one less than the number in the radio's name.
        If Val(StructuralCalc.SharedState.KabeYoso(17, 6)) > 0 Then
            Radio壁複仕様18.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様18, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(17, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(17, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(17, 2))
        Else
            Radio壁複仕様18.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様18, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(18, 6)) > 0 Then
            Radio壁複仕様19.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様19, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(18, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(18, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(18, 2))
        Else
            Radio壁複仕様19.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様19, "")
        End If
        ' Row 19 is the last row in the numbered set and maps to radio 20. SelectedRow 20 is the
        ' value that disables this radio later.
        If Val(StructuralCalc.SharedState.KabeYoso(19, 6)) > 0 Then
            Radio壁複仕様20.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様20, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(19, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(19, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(19, 2))
        Else
            Radio壁複仕様20.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様20, "")
        End If
        ' From row 20 on, the radios switch to the lettered set: row 20 is A and row 39 is T.
        If Val(StructuralCalc.SharedState.KabeYoso(20, 6)) > 0 Then
            ' Row 20 enabling radio A works exactly as for the numbered rows. Only the control
            ' name changes with the set.
            Radio壁複仕様A.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様A, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(20, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(20, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(20, 2))
        Else
            Radio壁複仕様A.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様A, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(21, 6)) > 0 Then
            Radio壁複仕様B.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様B, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(21, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(21, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(21, 2))
        Else
            Radio壁複仕様B.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様B, "")
        End If
        ' Example: row 22 holding "2" in column 6 enables radio C. With SelectedRow 23, the later
        ' check disables it again.
        If Val(StructuralCalc.SharedState.KabeYoso(22, 6)) > 0 Then
            Radio壁複仕様C.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様C, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(22, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(22, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(22, 2))
        Else
            Radio壁複仕様C.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様C, "")
        End If
        ' Row 23 is radio D. It is disabled after this block only when SelectedRow is 24.
        ' Otherwise the state set here is final for this opening.
        If Val(StructuralCalc.SharedState.KabeYoso(23, 6)) > 0 Then
            Radio壁複仕様D.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様D, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(23, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(23, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(23, 2))
        Else
            Radio壁複仕様D.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様D, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(24, 6)) > 0 Then
            Radio壁複仕様E.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様E, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(24, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(24, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(24, 2))
        Else
            Radio壁複仕様E.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様E, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(25, 6)) > 0 Then
            Radio壁複仕様F.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様F, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(25, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(25, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(25, 2))
        Else
            Radio壁複仕様F.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様F, "")
        End If
        ' The letters run in order with no gaps. The row number minus 20 gives the letter's place
        ' after A, so row 26 is six places on, radio G.
        If Val(StructuralCalc.SharedState.KabeYoso(26, 6)) > 0 Then
            Radio壁複仕様G.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様G, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(26, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(26, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(26, 2))
        Else
            Radio壁複仕様G.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様G, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(27, 6)) > 0 Then
            Radio壁複仕様H.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様H, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(27, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(27, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(27, 2))
        Else
            Radio壁複仕様H.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様H, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(28, 6)) > 0 Then
            Radio壁複仕様I.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様I, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(28, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(28, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(28, 2))
        Else
            Radio壁複仕様I.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様I, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(29, 6)) > 0 Then
            Radio壁複仕様J.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様J, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(29, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(29, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(29, 2))
        Else
            Radio壁複仕様J.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様J, "")
        End If
        ' Row 30 is radio K and SelectedRow 31. The caption for that source comes from nxr() at
        ' index 30.
        If Val(StructuralCalc.SharedState.KabeYoso(30, 6)) > 0 Then
            Radio壁複仕様K.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様K, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(30, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(30, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(30, 2))
        Else
            Radio壁複仕様K.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様K, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(31, 6)) > 0 Then
            Radio壁複仕様L.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様L, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(31, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(31, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(31, 2))
        Else
            Radio壁複仕様L.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様L, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(32, 6)) > 0 Then
            Radio壁複仕様M.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様M, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(32, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(32, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(32, 2))
        Else
            Radio壁複仕様M.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様M, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(33, 6)) > 0 Then
            Radio壁複仕様N.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様N, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(33, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(33, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(33, 2))
        Else
            Radio壁複仕様N.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様N, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(34, 6)) > 0 Then
            Radio壁複仕様O.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様O, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(34, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(34, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(34, 2))
        Else
            Radio壁複仕様O.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様O, "")
        End If
        ' Example: row 35 with "7" in column 6 enables radio P, and its tooltip joins row 35's
        ' columns 0, 1 and 2.
        If Val(StructuralCalc.SharedState.KabeYoso(35, 6)) > 0 Then
            Radio壁複仕様P.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様P, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(35, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(35, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(35, 2))
        Else
            Radio壁複仕様P.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様P, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(36, 6)) > 0 Then
            Radio壁複仕様Q.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様Q, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(36, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(36, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(36, 2))
        Else
            Radio壁複仕様Q.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様Q, "")
        End If
        If Val(StructuralCalc.SharedState.KabeYoso(37, 6)) > 0 Then
            Radio壁複仕様R.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様R, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(37, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(37, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(37, 2))
        Else
            Radio壁複仕様R.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様R, "")
        End If
        ' Row 38 maps to radio S and SelectedRow 39. The caption for that source comes from nxz()
        ' at index 38.
        If Val(StructuralCalc.SharedState.KabeYoso(38, 6)) > 0 Then
            Radio壁複仕様S.Enabled = True
            ToolTip2.SetToolTip(Radio壁複仕様S, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(38, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(38, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(38, 2))
        Else
            Radio壁複仕様S.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様S, "")
        End If
        ' Row 39 is the highest index read, and column 6 is the highest column. KabeYoso must hold
        ' at least 40 rows and 7 columns, or these reads throw.
        If Val(StructuralCalc.SharedState.KabeYoso(39, 6)) > 0 Then
            Radio壁複仕様T.Enabled = True
            ' After this block, each of the forty radios has both a fresh enabled state and a
            ' fresh tooltip for this opening.
            ToolTip2.SetToolTip(Radio壁複仕様T, StructuralCalc.Messages.juw() & StructuralCalc.SharedState.KabeYoso(39, 0) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxm() & StructuralCalc.SharedState.KabeYoso(39, 1) & StructuralCalc.Messages.imb() & StructuralCalc.Messages.kxn() & StructuralCalc.SharedState.KabeYoso(39, 2))
        Else
            Radio壁複仕様T.Enabled = False
            ToolTip2.SetToolTip(Radio壁複仕様T, "")
        End If
        ' This has to come after the definition pass. If it came earlier, the pass above would
        ' enable the source again whenever the source row is defined. SelectedRow n matches
        ' KabeYoso row n - 1, so SelectedRow 1 disables radio 01. When SelectedRow is outside 1 to
        ' 40, no radio is disabled here.
        If SelectedRow = 1 Then Radio壁複仕様01.Enabled = False
        ' This line can only disable, never enable. A row that is both undefined and the source
        ' stays disabled, and an undefined row is never turned back on here.
        If SelectedRow = 2 Then Radio壁複仕様02.Enabled = False
        If SelectedRow = 3 Then Radio壁複仕様03.Enabled = False
        If SelectedRow = 4 Then Radio壁複仕様04.Enabled = False
        If SelectedRow = 5 Then Radio壁複仕様05.Enabled = False
        If SelectedRow = 6 Then Radio壁複仕様06.Enabled = False
        If SelectedRow = 7 Then Radio壁複仕様07.Enabled = False
        If SelectedRow = 8 Then Radio壁複仕様08.Enabled = False
        If SelectedRow = 9 Then Radio壁複仕様09.Enabled = False
        If SelectedRow = 10 Then Radio壁複仕様10.Enabled = False
        ' Each If compares the same SelectedRow against a different number. At most one of the
        ' forty lines changes anything in a given opening.
        If SelectedRow = 11 Then Radio壁複仕様11.Enabled = False
        If SelectedRow = 12 Then Radio壁複仕様12.Enabled = False
        If SelectedRow = 13 Then Radio壁複仕様13.Enabled = False
        If SelectedRow = 14 Then Radio壁複仕様14.Enabled = False
        If SelectedRow = 15 Then Radio壁複仕様15.Enabled = False
        If SelectedRow = 16 Then Radio壁複仕様16.Enabled = False
        If SelectedRow = 17 Then Radio壁複仕様17.Enabled = False
        If SelectedRow = 18 Then Radio壁複仕様18.Enabled = False
        If SelectedRow = 19 Then Radio壁複仕様19.Enabled = False
        If SelectedRow = 20 Then Radio壁複仕様20.Enabled = False
        ' SelectedRow 21 to 40 map to the lettered radios A to T, matching rows 20 to 39 above.
        If SelectedRow = 21 Then Radio壁複仕様A.Enabled = False
        ' Radio B is disabled only for SelectedRow 22, the source row 21. This matches the caption
        ' picked at index 21 from nxi().
        If SelectedRow = 22 Then Radio壁複仕様B.Enabled = False
        If SelectedRow = 23 Then Radio壁複仕様C.Enabled = False
        If SelectedRow = 24 Then Radio壁複仕様D.Enabled = False
        If SelectedRow = 25 Then Radio壁複仕様E.Enabled = False
        If SelectedRow = 26 Then Radio壁複仕様F.Enabled = False
        If SelectedRow = 27 Then Radio壁複仕様G.Enabled = False
        If SelectedRow = 28 Then Radio壁複仕様H.Enabled = False
        ' Example: SelectedRow 29 disables radio I, which stands for KabeYoso row 28. A click
        ' whose sum is 29 also shows the caption from nxp() at index 28.
        If SelectedRow = 29 Then Radio壁複仕様I.Enabled = False
        If SelectedRow = 30 Then Radio壁複仕様J.Enabled = False
        If SelectedRow = 31 Then Radio壁複仕様K.Enabled = False
        If SelectedRow = 32 Then Radio壁複仕様L.Enabled = False
        If SelectedRow = 33 Then Radio壁複仕様M.Enabled = False
        If SelectedRow = 34 Then Radio壁複仕様N.Enabled = False
        If SelectedRow = 35 Then Radio壁複仕様O.Enabled = False
        If SelectedRow = 36 Then Radio壁複仕様P.Enabled = False
        If SelectedRow = 37 Then Radio壁複仕様Q.Enabled = False
        If SelectedRow = 38 Then Radio壁複仕様R.Enabled = False
        If SelectedRow = 39 Then Radio壁複仕様S.Enabled = False
        ' SelectedRow 40 is the highest value acted on. It matches row 39, the last row read
        ' above.
        If SelectedRow = 40 Then Radio壁複仕様T.Enabled = False

        ' Every target gets the standard style at each opening, whatever style it had before, so
        ' all 40 look alike regardless of their enabled state.
        Radio壁複仕様01.FlatStyle = FlatStyle.Standard
        ' FlatStyle only sets how the radio is drawn. It does not change the Checked, Enabled or
        ' tooltip values set above.
        Radio壁複仕様02.FlatStyle = FlatStyle.Standard
        Radio壁複仕様03.FlatStyle = FlatStyle.Standard
        Radio壁複仕様04.FlatStyle = FlatStyle.Standard
        Radio壁複仕様05.FlatStyle = FlatStyle.Standard
        Radio壁複仕様06.FlatStyle = FlatStyle.Standard
        Radio壁複仕様07.FlatStyle = FlatStyle.Standard
        Radio壁複仕様08.FlatStyle = FlatStyle.Standard
        Radio壁複仕様09.FlatStyle = FlatStyle.Standard
        Radio壁複仕様10.FlatStyle = FlatStyle.Standard
        Radio壁複仕様11.FlatStyle = FlatStyle.Standard
        Radio壁複仕様12.FlatStyle = FlatStyle.Standard
        Radio壁複仕様13.FlatStyle = FlatStyle.Standard
        Radio壁複仕様14.FlatStyle = FlatStyle.Standard
        Radio壁複仕様15.FlatStyle = FlatStyle.Standard
        Radio壁複仕様16.FlatStyle = FlatStyle.Standard
        Radio壁複仕様17.FlatStyle = FlatStyle.Standard
        Radio壁複仕様18.FlatStyle = FlatStyle.Standard
        Radio壁複仕様19.FlatStyle = FlatStyle.Standard
        Radio壁複仕様20.FlatStyle = FlatStyle.Standard
        Radio壁複仕様A.FlatStyle = FlatStyle.Standard
        Radio壁複仕様B.FlatStyle = FlatStyle.Standard
        Radio壁複仕様C.FlatStyle = FlatStyle.Standard
        Radio壁複仕様D.FlatStyle = FlatStyle.Standard
        Radio壁複仕様E.FlatStyle = FlatStyle.Standard
        Radio壁複仕様F.FlatStyle = FlatStyle.Standard
        Radio壁複仕様G.FlatStyle = FlatStyle.Standard
        Radio壁複仕様H.FlatStyle = FlatStyle.Standard
        Radio壁複仕様I.FlatStyle = FlatStyle.Standard
        Radio壁複仕様J.FlatStyle = FlatStyle.Standard
        Radio壁複仕様K.FlatStyle = FlatStyle.Standard
        Radio壁複仕様L.FlatStyle = FlatStyle.Standard
        Radio壁複仕様M.FlatStyle = FlatStyle.Standard
        Radio壁複仕様N.FlatStyle = FlatStyle.Standard
        Radio壁複仕様O.FlatStyle = FlatStyle.Standard
        Radio壁複仕様P.FlatStyle = FlatStyle.Standard
        Radio壁複仕様Q.FlatStyle = FlatStyle.Standard
        Radio壁複仕様R.FlatStyle = FlatStyle.Standard
        Radio壁複仕様S.FlatStyle = FlatStyle.Standard
        ' After this style line, all forty radios are set, and only PreviousRow and the panel's
        ' visibility remain.
        Radio壁複仕様T.FlatStyle = FlatStyle.Standard

        ' PreviousRow receives the same 1-based source number, which is 1 to 40 whenever the click
        ' maps to a listed row.
        PreviousRow = SelectedRow

        ' The panel is shown only after every radio's check, enabled state, tooltip and style have
        ' been set. This way it never appears with values left from a previous opening or with the
        ' source still enabled.
        Panel壁仕様複写.Visible = True

    End Sub

End Class
End Namespace
