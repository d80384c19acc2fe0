Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both paging buttons share this handler. The sender picks the direction, and the page index
    ''' stays between 1 and the page count before the current view is redrawn.
    ''' </summary>
    Private Sub ChangePage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button前頁.Click, Button次頁.Click
        ' The result sheet shows 20 entries a page and the report (mode 10) 15.
        Dim perPage As Integer = 20
        If SharedState.KekkaFormChk = 10 Then perPage = 15

        If sender Is Button前頁 Then
            If _pageIndex <= 1 Then Exit Sub
            _pageIndex = _pageIndex - 1
        Else
            ' Adding 0.99 before Fix rounds the page count up: 41 entries at 20 a page give
            ' Fix(3.04) = 3. An empty list gives 0, so the next-page button never moves.
            If _pageIndex >= Fix(ListBox4.Items.Count / perPage + 0.99) Then Exit Sub
            _pageIndex = _pageIndex + 1
        End If

        ' The panel scrolls back to the top-left so the new page is shown from its start.
        Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)
        If SharedState.KekkaFormChk = 10 Then
            Call DrawReport()
        Else
            Call DrawResultSheet()
        End If
    End Sub

    Private Sub OnJointCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check接合.CheckedChanged
        ' The box's state is mirrored to the main window's box and to SetugoSiyoChk, so both stay
        ' in step.
        If Check接合.Checked = True Then
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
            maincad.Check接合.Checked = True
            SharedState.SetugoSiyoChk = True
        Else
            Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            maincad.Check接合.Checked = False
            SharedState.SetugoSiyoChk = False
        End If

        ' Load sets the box before the tables are built; it counts and draws them itself.
        If SharedState.KekkaFormChk = 0 And SharedState.SetugoKekkaKeisanCHK = True Then
            Call CountJoinResults()
            Call DrawJointResults()
        End If
    End Sub

    Private Sub StartDrag(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseDown
        'プレビュー画面がパネルからはみ出している場合かつマウスのボタンが左の時
        If ((PictureBox1.Width > Me.Panel1.Width) Or (PictureBox1.Height > Me.Panel1.Height)) _
             AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            _hasChanged = True
            ' The press point is stored in _dragOrigin, and the hand cursor shows that a drag is
            ' armed.
            _dragOrigin = e.Location
            PictureBox1.Cursor = Cursors.Hand
        End If
    End Sub

End Class
End Namespace
