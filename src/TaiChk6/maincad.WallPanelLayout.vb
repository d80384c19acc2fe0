' Switches a wall-selection panel of radio buttons between a narrow two-column layout and a wide
' three-column one by setting each control's position and visibility directly. The two methods set
' the same buttons to fixed coordinates; neither reads the other's results, so each must set every
' property it depends on. Both use a 23-pixel pitch, so a row at 125 is followed by rows at 148,
' 171, 194 and 217. The collapsed layout also moves Group精密Box and shows a toggle button and a
' menu entry, and the expanded layout hides those two controls again.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shrinks the panel to its narrow form. The toggle button and the 壁入替 menu entry become the
    ''' way to switch layouts, and both show the same text, 特殊壁.Tmsg_02421.
    ''' </summary>
    Private Sub CollapseWallPanel()
        Button壁表示切替.Visible = True
        ToolTip1.SetToolTip(Button壁表示切替, 特殊壁.Tmsg_02421)

        ' Group精密Box is moved after the width change because its Left is computed from the new
        ' width. For example, if GroupBox2.Left is 10, Group精密Box.Left becomes 10 + 55 = 65, and
        ' its Top matches GroupBox2.
        GroupBox2.Width = 55
        Group精密Box.Top = GroupBox2.Top
        Group精密Box.Left = GroupBox2.Left + GroupBox2.Width

        ToolStripSeparator42.Visible = True
        壁入替ToolStripMenuItem.Visible = True
        壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02421

        ' 壁01–壁10 fill a five-row grid, two buttons per row. Their Left values are not set here,
        ' so their columns are whatever they already were.
        RadioButton壁01.Top = 125
        RadioButton壁02.Top = 125
        RadioButton壁03.Top = 148
        RadioButton壁04.Top = 148
        RadioButton壁05.Top = 171
        RadioButton壁06.Top = 171
        RadioButton壁07.Top = 194
        RadioButton壁08.Top = 194
        RadioButton壁09.Top = 217
        RadioButton壁10.Top = 217

        ' 壁11–壁20 take the same row pattern as 壁01–壁10 but are hidden further down, so they only
        ' hold these positions while collapsed.
        RadioButton壁11.Top = 125
        RadioButton壁12.Top = 125
        RadioButton壁13.Top = 148
        RadioButton壁14.Top = 148
        RadioButton壁15.Top = 171
        RadioButton壁16.Top = 171
        RadioButton壁17.Top = 194
        RadioButton壁18.Top = 194
        RadioButton壁19.Top = 217
        RadioButton壁20.Top = 217


        ' The two columns sit at x = 4 and x = 27, which are 23 pixels apart, matching the row
        ' pitch.
        RadioButton壁11.Left = 4
        RadioButton壁12.Left = 27
        RadioButton壁13.Left = 4
        RadioButton壁14.Left = 27
        RadioButton壁15.Left = 4
        RadioButton壁16.Left = 27
        RadioButton壁17.Left = 4
        RadioButton壁18.Left = 27
        RadioButton壁19.Left = 4
        RadioButton壁20.Left = 27

        ' 特殊A–T are put into the same two-column pattern. A–J and K–T each reuse the five rows
        ' from 125 to 217.
        RadioButton特殊A.Left = 4
        RadioButton特殊B.Left = 27
        RadioButton特殊C.Left = 4
        RadioButton特殊D.Left = 27
        RadioButton特殊E.Left = 4
        RadioButton特殊F.Left = 27
        RadioButton特殊G.Left = 4
        RadioButton特殊H.Left = 27
        RadioButton特殊I.Left = 4
        RadioButton特殊J.Left = 27
        RadioButton特殊K.Left = 4
        RadioButton特殊L.Left = 27
        RadioButton特殊M.Left = 4
        RadioButton特殊N.Left = 27

        RadioButton特殊O.Left = 4
        RadioButton特殊P.Left = 27
        RadioButton特殊Q.Left = 4
        RadioButton特殊R.Left = 27
        RadioButton特殊S.Left = 4
        RadioButton特殊T.Left = 27

        RadioButton特殊A.Top = 125
        RadioButton特殊B.Top = 125
        RadioButton特殊C.Top = 148
        RadioButton特殊D.Top = 148
        RadioButton特殊E.Top = 171
        RadioButton特殊F.Top = 171
        RadioButton特殊G.Top = 194
        RadioButton特殊H.Top = 194
        RadioButton特殊I.Top = 217
        RadioButton特殊J.Top = 217

        RadioButton特殊K.Top = 125
        RadioButton特殊L.Top = 125
        RadioButton特殊M.Top = 148
        RadioButton特殊N.Top = 148
        RadioButton特殊O.Top = 171
        RadioButton特殊P.Top = 171
        RadioButton特殊Q.Top = 194
        RadioButton特殊R.Top = 194
        RadioButton特殊S.Top = 217
        RadioButton特殊T.Top = 217


        ' Every button except 壁01–壁10 is hidden. Their visibility is left unchanged here, and only
        ' ExpandWallPanel sets them visible.
        RadioButton壁11.Visible = False
        RadioButton壁12.Visible = False
        RadioButton壁13.Visible = False
        RadioButton壁14.Visible = False
        RadioButton壁15.Visible = False
        RadioButton壁16.Visible = False
        RadioButton壁17.Visible = False
        RadioButton壁18.Visible = False
        RadioButton壁19.Visible = False
        RadioButton壁20.Visible = False
        RadioButton特殊A.Visible = False
        RadioButton特殊B.Visible = False
        RadioButton特殊C.Visible = False
        RadioButton特殊D.Visible = False
        RadioButton特殊E.Visible = False
        RadioButton特殊F.Visible = False
        RadioButton特殊G.Visible = False
        RadioButton特殊H.Visible = False
        RadioButton特殊I.Visible = False
        RadioButton特殊J.Visible = False
        RadioButton特殊K.Visible = False
        RadioButton特殊L.Visible = False
        RadioButton特殊M.Visible = False
        RadioButton特殊N.Visible = False
        RadioButton特殊O.Visible = False
        RadioButton特殊P.Visible = False
        RadioButton特殊Q.Visible = False
        RadioButton特殊R.Visible = False
        RadioButton特殊S.Visible = False
        RadioButton特殊T.Visible = False


    End Sub
    ''' <summary>
    ''' Widens the panel from 55 to 123 pixels and lays out one column for each group. The separator
    ''' and menu entry are hidden because they appear only in the collapsed state.
    ''' </summary>
    Private Sub ExpandWallPanel()
        Button壁表示切替.Visible = False
        GroupBox2.Width = 123

        ToolStripSeparator42.Visible = False
        壁入替ToolStripMenuItem.Visible = False

        ' 壁01–壁10 get the same tops as in the collapsed layout, and their Left is again left
        ' untouched.
        RadioButton壁01.Top = 125
        RadioButton壁02.Top = 125
        RadioButton壁03.Top = 148
        RadioButton壁04.Top = 148
        RadioButton壁05.Top = 171
        RadioButton壁06.Top = 171
        RadioButton壁07.Top = 194
        RadioButton壁08.Top = 194
        RadioButton壁09.Top = 217
        RadioButton壁10.Top = 217

        ' 壁11–壁20 form one column of ten rows starting at y = 10. The tenth row is 10 + 23 × 9 =
        ' 217, so the column ends on the same bottom row as the grid.
        RadioButton壁11.Top = 10
        RadioButton壁12.Top = 33
        RadioButton壁13.Top = 56
        RadioButton壁14.Top = 79
        RadioButton壁15.Top = 102
        RadioButton壁16.Top = 125
        RadioButton壁17.Top = 148
        RadioButton壁18.Top = 171
        RadioButton壁19.Top = 194
        RadioButton壁20.Top = 217


        ' The columns sit at x = 50, 73 and 96 for 壁11–20, 特殊A–J and 特殊K–T. Each is 23 pixels
        ' further right, so they all fit inside the 123-pixel width.
        RadioButton壁11.Left = 50
        RadioButton壁12.Left = 50
        RadioButton壁13.Left = 50
        RadioButton壁14.Left = 50
        RadioButton壁15.Left = 50
        RadioButton壁16.Left = 50
        RadioButton壁17.Left = 50
        RadioButton壁18.Left = 50
        RadioButton壁19.Left = 50
        RadioButton壁20.Left = 50


        ' 特殊A–J use the same ten-row sequence from 10 to 217 as 壁11–壁20.
        RadioButton特殊A.Top = 10
        RadioButton特殊B.Top = 33
        RadioButton特殊C.Top = 56
        RadioButton特殊D.Top = 79
        RadioButton特殊E.Top = 102
        RadioButton特殊F.Top = 125
        RadioButton特殊G.Top = 148
        RadioButton特殊H.Top = 171
        RadioButton特殊I.Top = 194
        RadioButton特殊J.Top = 217

        RadioButton特殊A.Left = 73
        RadioButton特殊B.Left = 73
        RadioButton特殊C.Left = 73
        RadioButton特殊D.Left = 73
        RadioButton特殊E.Left = 73
        RadioButton特殊F.Left = 73
        RadioButton特殊G.Left = 73
        RadioButton特殊H.Left = 73
        RadioButton特殊I.Left = 73
        RadioButton特殊J.Left = 73


        ' 特殊K–T form the third and rightmost column, on the same ten rows.
        RadioButton特殊K.Top = 10
        RadioButton特殊L.Top = 33
        RadioButton特殊M.Top = 56
        RadioButton特殊N.Top = 79
        RadioButton特殊O.Top = 102
        RadioButton特殊P.Top = 125
        RadioButton特殊Q.Top = 148
        RadioButton特殊R.Top = 171
        RadioButton特殊S.Top = 194
        RadioButton特殊T.Top = 217

        RadioButton特殊K.Left = 96
        RadioButton特殊L.Left = 96
        RadioButton特殊M.Left = 96
        RadioButton特殊N.Left = 96
        RadioButton特殊O.Left = 96
        RadioButton特殊P.Left = 96
        RadioButton特殊Q.Left = 96
        RadioButton特殊R.Left = 96
        RadioButton特殊S.Left = 96
        RadioButton特殊T.Left = 96


        ' All 40 buttons are made visible here, including 壁01–壁10. This undoes the hiding done by
        ' CollapseWallPanel.
        RadioButton壁01.Visible = True
        RadioButton壁02.Visible = True
        RadioButton壁03.Visible = True
        RadioButton壁04.Visible = True
        RadioButton壁05.Visible = True
        RadioButton壁06.Visible = True
        RadioButton壁07.Visible = True
        RadioButton壁08.Visible = True
        RadioButton壁09.Visible = True
        RadioButton壁10.Visible = True
        RadioButton壁11.Visible = True
        RadioButton壁12.Visible = True
        RadioButton壁13.Visible = True
        RadioButton壁14.Visible = True
        RadioButton壁15.Visible = True
        RadioButton壁16.Visible = True
        RadioButton壁17.Visible = True
        RadioButton壁18.Visible = True
        RadioButton壁19.Visible = True
        RadioButton壁20.Visible = True
        RadioButton特殊A.Visible = True
        RadioButton特殊B.Visible = True
        RadioButton特殊C.Visible = True
        RadioButton特殊D.Visible = True
        RadioButton特殊E.Visible = True
        RadioButton特殊F.Visible = True
        RadioButton特殊G.Visible = True
        RadioButton特殊H.Visible = True
        RadioButton特殊I.Visible = True
        RadioButton特殊J.Visible = True
        RadioButton特殊K.Visible = True
        RadioButton特殊L.Visible = True
        RadioButton特殊M.Visible = True
        RadioButton特殊N.Visible = True
        RadioButton特殊O.Visible = True
        RadioButton特殊P.Visible = True
        RadioButton特殊Q.Visible = True
        RadioButton特殊R.Visible = True
        RadioButton特殊S.Visible = True
        RadioButton特殊T.Visible = True
    End Sub
End Class
End Namespace
