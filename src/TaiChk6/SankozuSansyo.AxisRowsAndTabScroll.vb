' Fills the form's X and Y axis grids from the shared axis-line table, and keeps focus and scroll
' position steady when tabs and group boxes are clicked. Both fill routines borrow the main CAD
' window's ListBox2 as scratch space. They load each axis line's coordinate encoded as
' coordinate*10+500000, then walk that list and append a grid row for every line whose decoded
' coordinate matches. X lines (type 1, column 1) are handled first, then Y lines (type 2, column
' 2). The tab handler moves focus to the page's panel, and the click handlers refocus the panel
' while putting the page's scroll offset back.
Option Strict Off
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row per exact match to DataGridViewFreeX, then DataGridViewFreeY, holding the
    ''' prefixed axis number (column 9) and the axis name (column 18); the grids are not cleared
    ''' here, so repeated calls keep adding rows.
    ''' </summary>
    Private Sub FillAxisRows() '軸単位
        If SharedState.SinCount = 0 Then Exit Sub
        My.Forms.mainCAD.ListBox2.Items.Clear()
        For i1 = 1 To SharedState.SinCount
            If SharedState.SinData(i1, 0) = 1 Then  'X線
                ' Encoding example: a coordinate of 12.5 is stored as 500125, and the match below
                ' turns it back into 12.5 with (500125 - 500000) / 10.
                My.Forms.mainCAD.ListBox2.Items.Add(SharedState.SinData(i1, 1) * 10 + 500000)
            End If
        Next i1
        If My.Forms.mainCAD.ListBox2.Items.Count <> 0 Then
            ' Rows come out in the order the encoded values sit in the scratch list, not in table
            ' order.
            For i = 0 To My.Forms.mainCAD.ListBox2.Items.Count - 1
                For i1 = 1 To SharedState.SinCount
                    If SharedState.SinData(i1, 0) = 1 And SharedState.SinData(i1, 1) = (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 Then
                        DataGridViewFreeX.Rows.Add(Messages.ist() & SharedState.SinData(i1, 9), CStr(SharedState.SinData(i1, 18)))
                    End If
                Next i1
            Next i
        End If

        ' The scratch list is reused for Y lines, so its X contents are discarded here.
        My.Forms.mainCAD.ListBox2.Items.Clear()
        For i1 = 1 To SharedState.SinCount
            If SharedState.SinData(i1, 0) = 2 Then  'Y線
                My.Forms.mainCAD.ListBox2.Items.Add(SharedState.SinData(i1, 2) * 10 + 500000)
            End If
        Next i1

        ' Leaving here when there are no Y lines keeps the X rows already added.
        If My.Forms.mainCAD.ListBox2.Items.Count = 0 Then Exit Sub
        For i = 0 To My.Forms.mainCAD.ListBox2.Items.Count - 1
            For i1 = 1 To SharedState.SinCount
                If SharedState.SinData(i1, 0) = 2 And SharedState.SinData(i1, 2) = (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 Then
                    DataGridViewFreeY.Rows.Add(Messages.isu() & SharedState.SinData(i1, 9), CStr(SharedState.SinData(i1, 18)))
                End If
            Next i1
        Next i
    End Sub

    ''' <summary>
    ''' Moves keyboard focus to the panel on the newly shown tab; tabs 3 and 5 have no panel to
    ''' focus and are left unchanged.
    ''' </summary>
    Private Sub SelectPanelForTab(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            Panel1.Select()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Panel2.Select()
        ElseIf TabControl1.SelectedIndex = 2 Then
            Panel3.Select()
        ElseIf TabControl1.SelectedIndex = 3 Then
        ElseIf TabControl1.SelectedIndex = 4 Then
            Panel5.Select()
        ElseIf TabControl1.SelectedIndex = 5 Then
        End If

    End Sub

    ''' <summary>
    ''' Selecting Panel1 can make WinForms scroll the tab page to bring the focused control into
    ''' view, so the vertical offset is saved first and written back afterwards; AutoScrollPosition
    ''' takes the positive offset even though it reads back negative.
    ''' </summary>
    Private Sub SyncTabPage1Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            GroupBox2.Click, GroupBox1.Click, _
            GroupBox13.Click, GroupBox12.Click, GroupBox11.Click, GroupBox10.Click, GroupBox9.Click, _
            GroupBox8.Click, GroupBox7.Click, GroupBox6.Click, GroupBox16.Click, GroupBox15.Click, _
            GroupBox14.Click, GroupBox25.Click, GroupBox24.Click, GroupBox23.Click, GroupBox22.Click, _
            GroupBox17.Click, GroupBox21.Click, GroupBox20.Click, GroupBox19.Click, GroupBox18.Click
        Dim posy As Single
        posy = TabPage1.VerticalScroll.Value
        Panel1.Select()
        ' posy is a Single and is converted to Integer here because Option Strict is off.
        TabPage1.AutoScrollPosition = New System.Drawing.Point(0, posy)
    End Sub

    ''' <summary>
    ''' Same save, focus and restore sequence as SyncTabPage1Scroll, for TabPage2 and Panel2.
    ''' </summary>
    Private Sub SyncTabPage2Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            Panel2.Click, GroupBox31.Click, GroupBox30.Click, GroupBox28.Click, GroupBox29.Click, _
            GroupBox27.Click, GroupBox26.Click
        Dim posy As Single
        posy = TabPage2.VerticalScroll.Value
        Panel2.Select()
        TabPage2.AutoScrollPosition = New System.Drawing.Point(0, posy)
    End Sub

    ''' <summary>
    ''' Same save, focus and restore sequence, for TabPage5 and Panel5.
    ''' </summary>
    Private Sub SyncTabPage5Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            Panel5.Click, GroupBox50.Click, GroupBox51.Click, GroupBox49.Click, GroupBox52.Click, GroupBox53.Click
        Dim posy As Single
        posy = TabPage5.VerticalScroll.Value
        Panel5.Select()
        TabPage5.AutoScrollPosition = New System.Drawing.Point(0, posy)
    End Sub

    ''' <summary>
    ''' Differs from FillAxisRows in four ways: it matches lines within ±SharedState.SakuzuGosa of
    ''' each listed coordinate, puts the coordinate rather than the name in the second cell, and
    ''' picks the label from the main window's naming options. It also records each matched
    ''' coordinate in this form's ListBox1 (X) and ListBox2 (Y), which are cleared first.
    ''' </summary>
    Private Sub FillAxisRowsWithTolerance() '任意軸


        If SharedState.SinCount = 0 Then Exit Sub
        My.Forms.mainCAD.ListBox2.Items.Clear()
        ListBox1.Items.Clear()
        For i1 = 1 To SharedState.SinCount
            If SharedState.SinData(i1, 0) = 1 Then  'X線
                My.Forms.mainCAD.ListBox2.Items.Add(SharedState.SinData(i1, 1) * 10 + 500000)
            End If
        Next i1
        Dim 軸名 As String
        If My.Forms.mainCAD.ListBox2.Items.Count <> 0 Then
            For i = 0 To My.Forms.mainCAD.ListBox2.Items.Count - 1
                For i1 = 1 To SharedState.SinCount
                    ' With SakuzuGosa 0.5, a list entry decoding to 100 matches lines from 99.5 to
                    ' 100.5 inclusive; lines at 100 and 100.3 each match both entries, giving four
                    ' rows.
                    If SharedState.SinData(i1, 0) = 1 And _
                        SharedState.SinData(i1, 1) - SharedState.SakuzuGosa <= (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 And _
                        SharedState.SinData(i1, 1) + SharedState.SakuzuGosa >= (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 Then
                        ' Label priority is the free-name option first, then the default option,
                        ' then XAxisLabel 0 (prefix plus number), 3 (bare number), or any other
                        ' value handled through JikumeiHenko.
                        If My.Forms.mainCAD.任意軸名ToolStripMenuItem.Checked = True Then
                            軸名 = ""
                            軸名 = SharedState.SinData(i1, 18)
                            ' When the stored name equals the value from Messages.П(), the name
                            ' cell is left blank.
                            If 軸名 = Messages.П() Then
                                DataGridViewFreeX.Rows.Add("", SharedState.SinData(i1, 1))
                            Else
                                DataGridViewFreeX.Rows.Add(SharedState.SinData(i1, 18), SharedState.SinData(i1, 1))
                            End If
                        ElseIf My.Forms.mainCAD.デフォルトToolStripMenuItem.Checked = True Then
                            'デフォルト
                            DataGridViewFreeX.Rows.Add(Messages.ist() & SharedState.SinData(i1, 9), SharedState.SinData(i1, 1))
                        ElseIf SharedState.XAxisLabel = 0 Then
                            DataGridViewFreeX.Rows.Add(Messages.ist() & SharedState.SinData(i1, 9), SharedState.SinData(i1, 1))
                        ElseIf SharedState.XAxisLabel = 3 Then
                            DataGridViewFreeX.Rows.Add(SharedState.SinData(i1, 9), SharedState.SinData(i1, 1))
                        Else
                            ' AxisDirection and AxisNameNumber are set before JikumeiHenko is
                            ' called, and JikuNameHen is read only after it, so this order must
                            ' stay.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(i1, 9)
                            SharedState.JikumeiHenko()
                            DataGridViewFreeX.Rows.Add(SharedState.JikuNameHen, SharedState.SinData(i1, 1))
                        End If
                        ' ListBox1 receives one entry per row added in this call, so its items
                        ' line up with the DataGridViewFreeX rows added here.
                        ListBox1.Items.Add(SharedState.SinData(i1, 1))
                    End If
                Next i1
            Next i
        End If

        My.Forms.mainCAD.ListBox2.Items.Clear()
        ListBox2.Items.Clear()
        For i1 = 1 To SharedState.SinCount
            If SharedState.SinData(i1, 0) = 2 Then  'Y線
                My.Forms.mainCAD.ListBox2.Items.Add(SharedState.SinData(i1, 2) * 10 + 500000)
            End If
        Next i1
        ' With no Y lines, return with the X rows and ListBox1 already filled.
        If My.Forms.mainCAD.ListBox2.Items.Count = 0 Then Exit Sub
        For i = 0 To My.Forms.mainCAD.ListBox2.Items.Count - 1
            For i1 = 1 To SharedState.SinCount
                If SharedState.SinData(i1, 0) = 2 And _
                    SharedState.SinData(i1, 2) - SharedState.SakuzuGosa <= (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 And _
                    SharedState.SinData(i1, 2) + SharedState.SakuzuGosa >= (Val(My.Forms.mainCAD.ListBox2.Items.Item(i).ToString) - 500000) / 10 Then
                    If My.Forms.mainCAD.任意軸名ToolStripMenuItem.Checked = True Then
                        軸名 = ""
                        軸名 = SharedState.SinData(i1, 18)
                        If 軸名 = Messages.П() Then
                            DataGridViewFreeY.Rows.Add("", SharedState.SinData(i1, 2))
                        Else
                            DataGridViewFreeY.Rows.Add(SharedState.SinData(i1, 18), SharedState.SinData(i1, 2))
                        End If
                    ElseIf My.Forms.mainCAD.デフォルトToolStripMenuItem.Checked = True Then
                        'デフォルト
                        DataGridViewFreeY.Rows.Add(Messages.isu() & SharedState.SinData(i1, 9), SharedState.SinData(i1, 2))
                    ElseIf SharedState.YAxisLabel = 0 Then
                        DataGridViewFreeY.Rows.Add(Messages.isu() & SharedState.SinData(i1, 9), SharedState.SinData(i1, 2))
                    ElseIf SharedState.YAxisLabel = 3 Then
                        DataGridViewFreeY.Rows.Add(SharedState.SinData(i1, 9), SharedState.SinData(i1, 2))
                    Else
                        ' Same as the X branch, but with direction 2 for Y axes.
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.SinData(i1, 9)
                        SharedState.JikumeiHenko()
                        DataGridViewFreeY.Rows.Add(SharedState.JikuNameHen, SharedState.SinData(i1, 2))
                    End If
                    ' This ListBox2 is the form's own list, not the main window's scratch list
                    ' cleared above.
                    ListBox2.Items.Add(SharedState.SinData(i1, 2))
                End If
            Next i1
        Next i
    End Sub

End Class
End Namespace
