' Responds to the wall-specification copy button by locking most of the main form and opening a
' copy panel for the wall specification slots held in SharedState.KabeYoso. It reads forty rows of
' that table. A row counts as populated when Val of its column 6 is positive; a populated row
' gives its radio button a tooltip built from columns 0 to 2, and an empty row clears that
' tooltip. Among the first twenty rows, which map to the numbered radio buttons, the first
' populated row is pre-selected, and the 1-based numbers of the first and last populated rows are
' kept in _hitCount and _missCount and shown in two labels. The method then sets IsCopyMode,
' centers the copy panel and shows it; nothing here re-enables the controls it disabled.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every click, so each open recomputes both counters and all forty tooltips from the
    ''' current table contents. The menus are disabled first so that no file, edit, view or print
    ''' command can run while the copy panel is open.
    ''' </summary>
    Private Sub InitWallCopyView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button仕様複写.Click
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False

        ' The two group boxes are disabled before DoEvents, so their greyed state is included in
        ' the repaint that the message pump below allows.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' DoEvents processes pending window messages, letting the disabled menus and group boxes
        ' repaint before the row checks below run. Any other queued input is also handled at this
        ' point.
        Application.DoEvents()

        ' The input status panel, toolbar and tab control are disabled after the pump, so these
        ' three change state with no repaint call in between.
        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        ' GroupBox38 is shown and Radio壁複元初 is checked as the starting choice on every open,
        ' whatever was selected the previous time.
        GroupBox38.Visible = True
        Radio壁複元初.Checked = True
        ' Both counters start at zero. If none of rows 0 to 19 has a positive column 6, they stay
        ' zero and the labels at the end show 0 and 0.
        _hitCount = 0 : _missCount = 0
        ' Val parses the leading number of the cell text and gives 0 for text that does not begin
        ' with a number. A zero or non-numeric column 6 therefore counts as an empty slot, while
        ' text such as "3x" counts as populated with value 3.
        If Val(SharedState.KabeYoso(0, 6)) > 0 Then
            ' The tooltip text is column 0, then column 1, then column 2, each preceded by its own
            ' Messages prefix, with Messages.imb placed between the parts. Every row below builds
            ' its tooltip the same way.
            ToolTip2.SetToolTip(Radio壁複仕様01, Messages.juw & SharedState.KabeYoso(0, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(0, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(0, 2))
            ' Row 0 is the first slot checked, so when it is populated it is both the first and
            ' the last so far. That is why _hitCount and _missCount both become 1 here without the
            ' guard that later rows use.
            _hitCount = 1
            Radio壁複仕様01.Checked = True
            _missCount = 1
        Else
            ' Clearing the tooltip matters because a control keeps the tooltip set on a previous
            ' open; without this, an emptied slot would still show its old description.
            ToolTip2.SetToolTip(Radio壁複仕様01, "")
        End If
        If Val(SharedState.KabeYoso(1, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様02, Messages.juw & SharedState.KabeYoso(1, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(1, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(1, 2))
            ' This guard lets only the first populated row among 0 to 19 claim _hitCount and the
            ' check mark. Later populated rows leave both unchanged.
            If _hitCount = 0 Then
                _hitCount = 2
                Radio壁複仕様02.Checked = True
            End If
            ' Every populated row overwrites _missCount, so after row 19 it holds the highest
            ' populated slot number. Example: with rows 2, 5 and 9 populated, row 2 sets _hitCount
            ' to 3 and checks Radio壁複仕様03, and _missCount ends at 10.
            _missCount = 2
        Else
            ToolTip2.SetToolTip(Radio壁複仕様02, "")
        End If
        ' Rows 2 to 19 repeat the same pattern. The radio button number is always the row index
        ' plus one, so row 2 drives Radio壁複仕様03.
        If Val(SharedState.KabeYoso(2, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様03, Messages.juw & SharedState.KabeYoso(2, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(2, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(2, 2))
            If _hitCount = 0 Then
                _hitCount = 3
                Radio壁複仕様03.Checked = True
            End If
            _missCount = 3
        Else
            ToolTip2.SetToolTip(Radio壁複仕様03, "")
        End If
        If Val(SharedState.KabeYoso(3, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様04, Messages.juw & SharedState.KabeYoso(3, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(3, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(3, 2))
            If _hitCount = 0 Then
                _hitCount = 4
                Radio壁複仕様04.Checked = True
            End If
            _missCount = 4
        Else
            ToolTip2.SetToolTip(Radio壁複仕様04, "")
        End If
        If Val(SharedState.KabeYoso(4, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様05, Messages.juw & SharedState.KabeYoso(4, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(4, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(4, 2))
            If _hitCount = 0 Then
                _hitCount = 5
                Radio壁複仕様05.Checked = True
            End If
            _missCount = 5
        Else
            ToolTip2.SetToolTip(Radio壁複仕様05, "")
        End If
        If Val(SharedState.KabeYoso(5, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様06, Messages.juw & SharedState.KabeYoso(5, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(5, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(5, 2))
            If _hitCount = 0 Then
                _hitCount = 6
                Radio壁複仕様06.Checked = True
            End If
            _missCount = 6
        Else
            ToolTip2.SetToolTip(Radio壁複仕様06, "")
        End If
        If Val(SharedState.KabeYoso(6, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様07, Messages.juw & SharedState.KabeYoso(6, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(6, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(6, 2))
            If _hitCount = 0 Then
                _hitCount = 7
                Radio壁複仕様07.Checked = True
            End If
            _missCount = 7
        Else
            ToolTip2.SetToolTip(Radio壁複仕様07, "")
        End If
        If Val(SharedState.KabeYoso(7, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様08, Messages.juw & SharedState.KabeYoso(7, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(7, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(7, 2))
            If _hitCount = 0 Then
                _hitCount = 8
                Radio壁複仕様08.Checked = True
            End If
            _missCount = 8
        Else
            ToolTip2.SetToolTip(Radio壁複仕様08, "")
        End If
        If Val(SharedState.KabeYoso(8, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様09, Messages.juw & SharedState.KabeYoso(8, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(8, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(8, 2))
            If _hitCount = 0 Then
                _hitCount = 9
                Radio壁複仕様09.Checked = True
            End If
            _missCount = 9
        Else
            ToolTip2.SetToolTip(Radio壁複仕様09, "")
        End If
        If Val(SharedState.KabeYoso(9, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様10, Messages.juw & SharedState.KabeYoso(9, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(9, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(9, 2))
            If _hitCount = 0 Then
                _hitCount = 10
                Radio壁複仕様10.Checked = True
            End If
            _missCount = 10
        Else
            ToolTip2.SetToolTip(Radio壁複仕様10, "")
        End If
        If Val(SharedState.KabeYoso(10, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様11, Messages.juw & SharedState.KabeYoso(10, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(10, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(10, 2))
            If _hitCount = 0 Then
                _hitCount = 11
                Radio壁複仕様11.Checked = True
            End If
            _missCount = 11
        Else
            ToolTip2.SetToolTip(Radio壁複仕様11, "")
        End If
        If Val(SharedState.KabeYoso(11, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様12, Messages.juw & SharedState.KabeYoso(11, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(11, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(11, 2))
            If _hitCount = 0 Then
                _hitCount = 12
                Radio壁複仕様12.Checked = True
            End If
            _missCount = 12
        Else
            ToolTip2.SetToolTip(Radio壁複仕様12, "")
        End If
        If Val(SharedState.KabeYoso(12, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様13, Messages.juw & SharedState.KabeYoso(12, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(12, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(12, 2))
            If _hitCount = 0 Then
                _hitCount = 13
                Radio壁複仕様13.Checked = True
            End If
            _missCount = 13
        Else
            ToolTip2.SetToolTip(Radio壁複仕様13, "")
        End If
        If Val(SharedState.KabeYoso(13, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様14, Messages.juw & SharedState.KabeYoso(13, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(13, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(13, 2))
            If _hitCount = 0 Then
                _hitCount = 14
                Radio壁複仕様14.Checked = True
            End If
            _missCount = 14
        Else
            ToolTip2.SetToolTip(Radio壁複仕様14, "")
        End If
        If Val(SharedState.KabeYoso(14, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様15, Messages.juw & SharedState.KabeYoso(14, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(14, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(14, 2))
            If _hitCount = 0 Then
                _hitCount = 15
                Radio壁複仕様15.Checked = True
            End If
            _missCount = 15
        Else
            ToolTip2.SetToolTip(Radio壁複仕様15, "")
        End If
        If Val(SharedState.KabeYoso(15, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様16, Messages.juw & SharedState.KabeYoso(15, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(15, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(15, 2))
            If _hitCount = 0 Then
                _hitCount = 16
                Radio壁複仕様16.Checked = True
            End If
            _missCount = 16
        Else
            ToolTip2.SetToolTip(Radio壁複仕様16, "")
        End If
        If Val(SharedState.KabeYoso(16, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様17, Messages.juw & SharedState.KabeYoso(16, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(16, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(16, 2))
            If _hitCount = 0 Then
                _hitCount = 17
                Radio壁複仕様17.Checked = True
            End If
            _missCount = 17
        Else
            ToolTip2.SetToolTip(Radio壁複仕様17, "")
        End If
        If Val(SharedState.KabeYoso(17, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様18, Messages.juw & SharedState.KabeYoso(17, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(17, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(17, 2))
            If _hitCount = 0 Then
                _hitCount = 18
                Radio壁複仕様18.Checked = True
            End If
            _missCount = 18
        Else
            ToolTip2.SetToolTip(Radio壁複仕様18, "")
        End If
        If Val(SharedState.KabeYoso(18, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様19, Messages.juw & SharedState.KabeYoso(18, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(18, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(18, 2))
            If _hitCount = 0 Then
                _hitCount = 19
                Radio壁複仕様19.Checked = True
            End If
            _missCount = 19
        Else
            ToolTip2.SetToolTip(Radio壁複仕様19, "")
        End If
        ' Row 19 is the last row that can change _hitCount, _missCount or the initial check mark.
        If Val(SharedState.KabeYoso(19, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様20, Messages.juw & SharedState.KabeYoso(19, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(19, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(19, 2))
            If _hitCount = 0 Then
                _hitCount = 20
                Radio壁複仕様20.Checked = True
            End If
            _missCount = 20
        Else
            ToolTip2.SetToolTip(Radio壁複仕様20, "")
        End If
        ' Rows 20 to 39 map to the lettered radio buttons A to T and only update their tooltips. A
        ' populated lettered slot is never pre-checked or counted, so if only these rows are
        ' populated both labels still show 0.
        If Val(SharedState.KabeYoso(20, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様A, Messages.juw & SharedState.KabeYoso(20, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(20, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(20, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様A, "")
        End If
        If Val(SharedState.KabeYoso(21, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様B, Messages.juw & SharedState.KabeYoso(21, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(21, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(21, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様B, "")
        End If
        If Val(SharedState.KabeYoso(22, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様C, Messages.juw & SharedState.KabeYoso(22, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(22, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(22, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様C, "")
        End If
        If Val(SharedState.KabeYoso(23, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様D, Messages.juw & SharedState.KabeYoso(23, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(23, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(23, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様D, "")
        End If
        If Val(SharedState.KabeYoso(24, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様E, Messages.juw & SharedState.KabeYoso(24, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(24, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(24, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様E, "")
        End If
        If Val(SharedState.KabeYoso(25, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様F, Messages.juw & SharedState.KabeYoso(25, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(25, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(25, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様F, "")
        End If
        If Val(SharedState.KabeYoso(26, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様G, Messages.juw & SharedState.KabeYoso(26, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(26, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(26, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様G, "")
        End If
        If Val(SharedState.KabeYoso(27, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様H, Messages.juw & SharedState.KabeYoso(27, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(27, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(27, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様H, "")
        End If
        If Val(SharedState.KabeYoso(28, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様I, Messages.juw & SharedState.KabeYoso(28, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(28, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(28, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様I, "")
        End If
        If Val(SharedState.KabeYoso(29, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様J, Messages.juw & SharedState.KabeYoso(29, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(29, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(29, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様J, "")
        End If
        If Val(SharedState.KabeYoso(30, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様K, Messages.juw & SharedState.KabeYoso(30, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(30, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(30, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様K, "")
        End If
        If Val(SharedState.KabeYoso(31, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様L, Messages.juw & SharedState.KabeYoso(31, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(31, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(31, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様L, "")
        End If
        If Val(SharedState.KabeYoso(32, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様M, Messages.juw & SharedState.KabeYoso(32, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(32, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(32, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様M, "")
        End If
        If Val(SharedState.KabeYoso(33, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様N, Messages.juw & SharedState.KabeYoso(33, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(33, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(33, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様N, "")
        End If
        If Val(SharedState.KabeYoso(34, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様O, Messages.juw & SharedState.KabeYoso(34, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(34, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(34, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様O, "")
        End If
        If Val(SharedState.KabeYoso(35, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様P, Messages.juw & SharedState.KabeYoso(35, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(35, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(35, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様P, "")
        End If
        If Val(SharedState.KabeYoso(36, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様Q, Messages.juw & SharedState.KabeYoso(36, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(36, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(36, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様Q, "")
        End If
        If Val(SharedState.KabeYoso(37, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様R, Messages.juw & SharedState.KabeYoso(37, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(37, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(37, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様R, "")
        End If
        If Val(SharedState.KabeYoso(38, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様S, Messages.juw & SharedState.KabeYoso(38, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(38, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(38, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様S, "")
        End If
        ' Row 39 is the last row read. The table's first dimension must therefore hold at least 40
        ' rows, and each row at least 7 columns, for these index reads to succeed.
        If Val(SharedState.KabeYoso(39, 6)) > 0 Then
            ToolTip2.SetToolTip(Radio壁複仕様T, Messages.juw & SharedState.KabeYoso(39, 0) & Messages.imb & Messages.kxm & SharedState.KabeYoso(39, 1) & Messages.imb & Messages.kxn & SharedState.KabeYoso(39, 2))
        Else
            ToolTip2.SetToolTip(Radio壁複仕様T, "")
        End If
        ' CStr writes the first and last populated numbered slots as plain numbers, giving "3" and
        ' "10" in the example above.
        Me.Label壁複元初.Text = CStr(_hitCount) : Me.Label壁複元後.Text = CStr(_missCount)
        ' The two destination-side labels are reset to fixed message texts on every open,
        ' regardless of the table contents.
        Me.Label壁複先初.Text = Messages.nvh : Me.Label231.Text = Messages.ixk
        ' IsCopyMode is set only after the source-side selection and labels are in place, and
        ' nothing in this method clears it.
        IsCopyMode = True
        ' The panel is centered horizontally against the form width and shifted 3 pixels left.
        ' Example: a form width of 1001 and a panel width of 600 give (1001 - 600) / 2 - 3 =
        ' 197.5, which Int floors to 197 before CInt converts it. If the panel is wider than the
        ' form, the result is negative.
        Me.Label壁仕設複写.Visible = False : Me.Panel壁仕様複写.Left = CInt(Int((Me.Width - Me.Panel壁仕様複写.Width) / 2 - 3))
        ' Top is a fixed 70 pixels regardless of form height, so only the horizontal position
        ' adapts to the form's size at open time.
        Me.Panel壁仕様複写.Top = 70
        ' The panel's tooltip is assigned before the panel becomes visible, so it is already in
        ' place when the user first hovers over the panel.
        ToolTip1.SetToolTip(Panel壁仕様複写, Messages.obf)
        ' Showing the panel last means it appears already positioned and filled, without a visible
        ' jump from where it was last placed.
        Me.Panel壁仕様複写.Visible = True
    End Sub
End Class
End Namespace
