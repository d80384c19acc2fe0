' Routes keyboard focus among the SankozuSansyo form's text boxes, so that arrow keys and Enter
' move between fields in fixed patterns. KeyDown handlers send Up, Down, Left and Right to named
' neighbour boxes. Arrows with no target are swallowed, so they do nothing. KeyPress handlers pass
' Enter along a chain that loops back to its start. The groups are the three 老朽 boxes, the
' fourteen 診断技術者 boxes, the six 市町村受付 boxes and the 調査/報告 date boxes, and no handler moves focus
' from one group to another. The date-box handlers also filter typed characters, and some pick
' their target by whether the second report boxes are visible.
Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three 老朽 boxes form a vertical ring. From Text老朽外存事象, Up goes to 内存 and Down goes to Ｂ存,
    ''' so repeated Down presses cycle 外存 → Ｂ存 → 内存 → 外存. Keys not listed in the Select fall through
    ''' untouched, so ordinary typing still reaches the box.
    ''' </summary>
    Private Sub NavigateAgedMemoryArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text老朽外存事象.KeyDown
        ' KeyCode carries no modifier flags, so Shift+Up or Ctrl+Down also take these branches.
        Select Case e.KeyCode
            Case Keys.Up
                Text老朽内存事象.Focus()
                ' Marking the arrow handled after moving focus stops any further default
                ' processing of that key.
                e.Handled = True
            ' Left and Right have no neighbour in this ring. They are swallowed rather than passed
            ' on, so the caret inside the box does not move either.
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text老朽Ｂ存事象.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' This is the same ring seen from Text老朽Ｂ存事象. Up returns to 外存 and Down continues to 内存,
    ''' mirroring the moves of the previous handler.
    ''' </summary>
    Private Sub NavigateAgedExternalArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text老朽Ｂ存事象.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text老朽外存事象.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text老朽内存事象.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' From Text老朽内存事象, Down wraps to 外存 and Up goes back to Ｂ存. This closes the ring, so neither
    ''' end is a dead stop.
    ''' </summary>
    Private Sub NavigateAgedBArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text老朽内存事象.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text老朽Ｂ存事象.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text老朽外存事象.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Text診断技術者１ is a single box above the row 2–5. Down enters that row. Up wraps to 11, the
    ''' first box of the bottom row 11–14, so vertical movement through the fourteen boxes is
    ''' circular.
    ''' </summary>
    Private Sub NavigateTechnician1Up2Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１１.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text診断技術者２.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Boxes 2 to 5 act as one row. Left and Right step through 2, 3, 4, 5 and wrap at the ends, Up
    ''' always returns to 1, and Down drops to the box four numbers higher (2 goes to 6).
    ''' </summary>
    Private Sub NavigateTechnicianGrid1To6(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者２.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１.Focus()
                e.Handled = True
            Case Keys.Left
                ' Left from the first box of the row wraps to 5, the last, so the row has no
                ' edges.
                Text診断技術者５.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者３.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者６.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 3 sits between 2 and 4. Down lands on 7, keeping the offset of four used by the whole
    ''' row (3 + 4 = 7).
    ''' </summary>
    Private Sub NavigateTechnicianGrid1To7(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者３.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者２.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者４.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者７.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 4 has Left 3, Right 5 and Down 8. Up still collapses to box 1, as it does for every box
    ''' in this row.
    ''' </summary>
    Private Sub NavigateTechnicianGrid1To8(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者３.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者５.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者８.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 5 ends the row, so Right wraps back to 2. Down goes to 9 (5 + 4).
    ''' </summary>
    Private Sub NavigateTechnicianGrid1To9(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者５.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者４.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者２.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者９.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Boxes 6 to 9 form the second row. Up returns to the box four numbers lower (6 to 2), Left
    ''' and Right wrap within 6–9, and Down from any of them goes to the single box 10.
    ''' </summary>
    Private Sub NavigateTechnicianGrid2To10(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者６.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者２.Focus()
                e.Handled = True
            Case Keys.Left
                ' Left from 6 wraps to 9, the end of this row.
                Text診断技術者９.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者７.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１０.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 7 has Up 3, neighbours 6 and 8, and Down 10.
    ''' </summary>
    Private Sub NavigateTechnicianGrid3To10(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者７.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者３.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者６.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者８.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１０.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 8 has Up 4, neighbours 7 and 9, and Down 10 like the rest of its row.
    ''' </summary>
    Private Sub NavigateTechnicianGrid4To10(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者８.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者４.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者７.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者９.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１０.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 9 closes the second row. Right wraps to 6 and Up returns to 5.
    ''' </summary>
    Private Sub NavigateTechnicianGrid5To10(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者９.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者５.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者８.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者６.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１０.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 10 is a single box, like box 1. Up goes to 6, Down goes to 11, and Left and Right are
    ''' swallowed.
    ''' </summary>
    Private Sub NavigateTechnician6Down11(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１０.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up always lands on 6 no matter which of 6–9 led here, because no earlier
                ' position is kept.
                Text診断技術者６.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text診断技術者１１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Boxes 11–14 form the last row. Up goes to 10 and Left and Right wrap within 11–14. Down
    ''' wraps to box 1, closing the vertical loop 1 → 2–5 → 6–9 → 10 → 11–14 → 1.
    ''' </summary>
    Private Sub NavigateTechnicianGrid10Left14Right12(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１０.Focus()
                e.Handled = True
            Case Keys.Left
                ' Left from 11 wraps to 14, the last box of the row.
                Text診断技術者１４.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者１２.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 12 has neighbours 11 and 13. Its Up and Down targets match the rest of the row.
    ''' </summary>
    Private Sub NavigateTechnicianGrid10Left11Right13(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１２.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１０.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者１１.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者１３.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 13 has neighbours 12 and 14, with the same Up and Down targets.
    ''' </summary>
    Private Sub NavigateTechnicianGrid10Left12Right14(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１３.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１０.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者１２.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者１４.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 14 ends the row, so Right wraps to 11.
    ''' </summary>
    Private Sub NavigateTechnicianGrid10Left13Right11(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text診断技術者１４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text診断技術者１０.Focus()
                e.Handled = True
            Case Keys.Left
                Text診断技術者１３.Focus()
                e.Handled = True
            Case Keys.Right
                Text診断技術者１１.Focus()
                e.Handled = True
            Case Keys.Down
                Text診断技術者１.Focus()
                e.Handled = True
        End Select
    End Sub



    ''' <summary>
    ''' Enter walks the fourteen 診断技術者 boxes in number order, whatever the arrow grid says; from box
    ''' 1 it goes to 2. ChrW(Keys.Enter) is ChrW(13), the carriage return that KeyPress reports for
    ''' the Enter key.
    ''' </summary>
    Private Sub FocusTechnician2OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者２.Focus()
            ' Handling the carriage return keeps it from being taken as a typed character by the
            ' box that is losing focus.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from 2 moves to 3. Each handler that follows advances by exactly one number in the
    ''' same way.
    ''' </summary>
    Private Sub FocusTechnician3OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者２.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者３.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician4OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者３.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者４.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician5OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者５.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician6OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者５.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者６.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician7OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者６.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者７.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician8OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者７.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者８.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician9OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者８.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者９.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from 9 goes to 10, even though Right from 9 would wrap to 6, so Enter order and arrow
    ''' order are independent.
    ''' </summary>
    Private Sub FocusTechnician10OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者９.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１０.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician11OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１０.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１１.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician12OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１１.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１２.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician13OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１２.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１３.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusTechnician14OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１３.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１４.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from 14 wraps to 1. This makes the Enter order a closed loop of fourteen boxes with no
    ''' exit to other groups.
    ''' </summary>
    Private Sub FocusTechnician1OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text診断技術者１４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text診断技術者１.Focus()
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Of the six 市町村受付 boxes, 1 to 3 form a vertical column and 4 to 6 form a row. From 1, Down
    ''' goes to 2 and Up wraps to 4, joining the top of the column to the row.
    ''' </summary>
    Private Sub NavigateReception4Up2Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付４.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text市町村受付２.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 2 sits in the middle of the column, with Up 1 and Down 3. Left and Right are swallowed.
    ''' </summary>
    Private Sub NavigateReception1Up3Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付２.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付１.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text市町村受付３.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 3 ends the column, and Down enters the row at 4.
    ''' </summary>
    Private Sub NavigateReception2Up4Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付３.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付２.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text市町村受付４.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Boxes 4–6 form a row where Left and Right wrap (4 left to 6, 6 right to 4). Up from each
    ''' goes to 3 and Down from each wraps to 1, forming the vertical loop 1 → 2 → 3 → row → 1.
    ''' </summary>
    Private Sub NavigateReception3Up1DownLeft6Right5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付３.Focus()
                e.Handled = True
            Case Keys.Left
                Text市町村受付６.Focus()
                e.Handled = True
            Case Keys.Right
                Text市町村受付５.Focus()
                e.Handled = True
            Case Keys.Down
                Text市町村受付１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 5 has Left 4 and Right 6. Its Up and Down targets match the rest of the row.
    ''' </summary>
    Private Sub NavigateReception3Up1DownLeft4Right6(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付５.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付３.Focus()
                e.Handled = True
            Case Keys.Left
                Text市町村受付４.Focus()
                e.Handled = True
            Case Keys.Right
                Text市町村受付６.Focus()
                e.Handled = True
            Case Keys.Down
                Text市町村受付１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Box 6 ends the row, so Right wraps to 4.
    ''' </summary>
    Private Sub NavigateReception3Up1DownLeft5Right4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text市町村受付６.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text市町村受付３.Focus()
                e.Handled = True
            Case Keys.Left
                Text市町村受付５.Focus()
                e.Handled = True
            Case Keys.Right
                Text市町村受付４.Focus()
                e.Handled = True
            Case Keys.Down
                Text市町村受付１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter cycles 市町村受付 1 → 2 → … → 6 → 1 in number order, independent of the arrow layout.
    ''' </summary>
    Private Sub FocusReception2OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付１.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付２.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusReception3OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付２.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付３.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusReception4OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付３.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付４.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from 4 moves along the row to 5, whereas Down from 4 would wrap to 1.
    ''' </summary>
    Private Sub FocusReception5OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付５.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusReception6OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付５.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付６.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter from 6 wraps back to 1, closing the six-box Enter loop.
    ''' </summary>
    Private Sub FocusReception1OnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text市町村受付６.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text市町村受付１.Focus()
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The 調査/報告 date boxes form one horizontal line, with Up and Down swallowed. Going right, the
    ''' order is 調査年, 調査月, 調査日, 報告年, 報告月, 報告日, then 報告年2, 報告月2, 報告日2 when those are shown, and the
    ''' line wraps back to 調査年.
    ''' </summary>
    Private Sub NavigateReportDayArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査年.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                ' Left from the first box wraps to 報告日2 when it is visible and to 報告日 otherwise.
                ' Left and Right stay mirror images only while 報告日2 and 報告年2 share the same
                ' Visible state, because the rightward wrap in the 報告日 handler tests 報告年2 instead.
                ' Visible is also False while a containing control is hidden.
                If Text報告日2.Visible = True Then
                    Text報告日2.Focus()
                Else
                    Text報告日.Focus()
                End If
                e.Handled = True
            Case Keys.Right
                Text調査月.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Text調査月 sits between 調査年 and 調査日, and both vertical arrows are swallowed.
    ''' </summary>
    Private Sub NavigateSurveyYearDayArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査月.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text調査年.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査日.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' From Text調査日, Right crosses from the 調査 boxes into the 報告 boxes at 報告年.
    ''' </summary>
    Private Sub NavigateSurveyMonthReportYearArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査日.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text調査月.Focus()
                e.Handled = True
            Case Keys.Right
                Text報告年.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' From 報告年, Left returns to 調査日 and Right moves to 報告月.
    ''' </summary>
    Private Sub NavigateSurveyDayReportMonthArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告年.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text調査日.Focus()
                e.Handled = True
            Case Keys.Right
                Text報告月.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 報告月 sits between 報告年 and 報告日.
    ''' </summary>
    Private Sub NavigateReportYearDayArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告月.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text報告年.Focus()
                e.Handled = True
            Case Keys.Right
                Text報告日.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Right from 報告日 continues into the second report boxes only when 報告年2 is visible; otherwise
    ''' it wraps to 調査年. For example, with all the second boxes hidden, Right from 報告日 lands on 調査年,
    ''' and Left from 調査年 comes back to 報告日.
    ''' </summary>
    Private Sub NavigateReportMonthYearArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告日.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text報告月.Focus()
                e.Handled = True
            Case Keys.Right
                If Text報告年2.Visible = True Then
                    Text報告年2.Focus()
                Else
                    Text調査年.Focus()
                End If
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 報告年2 can only take focus while it is shown, so Left returns to 報告日 without a visibility
    ''' test.
    ''' </summary>
    Private Sub NavigateReportDayMonth2Arrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告年2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text報告日.Focus()
                e.Handled = True
            Case Keys.Right
                Text報告月2.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 報告月2 sits between 報告年2 and 報告日2.
    ''' </summary>
    Private Sub NavigateReportYear2Day2Arrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告月2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text報告年2.Focus()
                e.Handled = True
            Case Keys.Right
                Text報告日2.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 報告日2 ends the line, and Right wraps to 調査年 without any test.
    ''' </summary>
    Private Sub NavigateReportMonth2SurveyYearArrows(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text報告日2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
            Case Keys.Left
                Text報告月2.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査年.Focus()
                e.Handled = True
            Case Keys.Down
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter follows the same rightward order as the Right arrow, here from 調査年 to 調査月. Any other
    ''' character below StructuralCalc.Messages.П or above StructuralCalc.Messages.hrp is discarded
    ''' unless it equals ilm or iln. Characters inside that range, and those two exceptions, reach
    ''' the box unchanged.
    ''' </summary>
    Private Sub EnterSurveyMonthOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査年.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査月.Focus()
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            ' The character is dropped only if both inner tests hold, so a match with either ilm
            ' or iln lets it through. And and Or here do not short-circuit, but every operand is a
            ' plain comparison, so this has no effect.
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                ' Setting Handled in KeyPress keeps the character out of the box's text.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This uses the same Enter-or-filter logic as the 調査年 handler, with Enter moving to 調査日.
    ''' </summary>
    Private Sub EnterSurveyDayOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査月.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査日.Focus()
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter from 調査日 moves to 報告年, crossing from the 調査 boxes to the 報告 boxes just as Right does.
    ''' </summary>
    Private Sub EnterReportYearOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査日.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text報告年.Focus()
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves 報告年 to 報告月, and the same range-and-exceptions filter applies to other
    ''' characters.
    ''' </summary>
    Private Sub EnterReportMonthOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告年.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text報告月.Focus()
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves 報告月 to 報告日, using the same filter.
    ''' </summary>
    Private Sub EnterReportDayOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告月.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text報告日.Focus()
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter from 報告日 uses the same visibility test as the Right arrow: it goes to 報告年2 when that
    ''' box is shown and back to 調査年 otherwise, so a hidden second set is skipped.
    ''' </summary>
    Private Sub EnterReportYear2OrSurveyYearOrFilterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告日.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If Text報告年2.Visible = True Then
                Text報告年2.Focus()
            Else
                Text調査年.Focus()
            End If
            e.Handled = True

        ElseIf e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            ' This filter is the same as on the other five date boxes, so all six accept the same
            ' set of characters.
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
            End If
        End If
    End Sub

End Class
End Namespace
