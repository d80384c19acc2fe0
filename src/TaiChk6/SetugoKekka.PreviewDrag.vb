' Mouse handlers on PictureBox1 let the user pan a preview image that is larger than Panel1 by
' dragging it. MouseMove moves the image only while _hasChanged is True, measuring the movement
' from _dragOrigin. Releasing the left button over an oversized image clears that flag and
' restores the cursor, and MouseLeave also resets the cursor.
Imports TaiChk6.clsDB
Imports TaiChk6.KyotuModule
Imports TaiChk6.cFind
Imports TaiChk6.MultiRow

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    'PictureBox上でマウスが押されているかを示す
    Private _hasChanged As Boolean
    'PictureBox上でマウスが押された位置
    Private _dragOrigin As Point

#Region "プレビュー画面のマウス操作"
    '============================
    '== プレビュー画面のマウス操作===
    '============================
    Private Sub CheckImageOverflow(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter

        If (PictureBox1.Width > Me.Panel1.Width) Or (PictureBox1.Height > Me.Panel1.Height) Then
        End If

    End Sub

    Private Sub ResetCursor(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave

        'カーソルをデフォルトに戻す
        PictureBox1.Cursor = Cursors.Default

    End Sub

    Private Sub DragPicture(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseMove

        'プレビュー画面がパネルからはみ出している場合、かつマウスが押されている時
        If ((PictureBox1.Width > Me.Panel1.Width) Or (PictureBox1.Height > Me.Panel1.Height)) _
             AndAlso _hasChanged = True Then

            Dim x As Integer
            Dim y As Integer
            'プレビュー画面がパネルからはみ出している横幅のみをスクロールできるようにする
            If PictureBox1.Width > Me.Panel1.Width Then
                ' The image shifts by how far the pointer moved from the press point, e.g.
                ' Location.X -100, e.X 50, origin 250 gives -300.
                x = PictureBox1.Location.X + e.X - _dragOrigin.X
                'プレビュー画面がパネルから横にはみ出している際にパネル左の余白をなくす
                If 0 < x Then
                    x = 0
                End If
                'プレビュー画面がパネルから横にはみ出している際にパネル右の余白を無くす
                If (PictureBox1.Width + x) < Me.Panel1.Width Then
                    ' This keeps x within Panel1.Width - PictureBox1.Width to 0, e.g. -600 to 0
                    ' for a 1000-wide image in a 400-wide panel, so a raw -700 becomes -600.
                    x = Me.Panel1.Width - PictureBox1.Width
                End If
            Else
                ' An axis that fits inside the panel is pinned to offset 0.
                x = 0
            End If

            'プレビュー画面がパネルで縦にはみ出している場合
            If PictureBox1.Height > Me.Panel1.Height Then
                y = PictureBox1.Location.Y + e.Y - _dragOrigin.Y
                'プレビュー画面がパネルから縦にはみ出している際にパネル上の余白をなくす
                If 0 < y Then
                    y = 0
                End If
                'プレビュー画面がパネルから縦にはみ出している際にパネル下の余白を無くす
                If (PictureBox1.Height + y) < Me.Panel1.Height Then
                    y = Me.Panel1.Height - PictureBox1.Height
                End If
            Else
                y = 0
            End If

            'プレビュー画面を移動させる
            PictureBox1.Location = New Point(x, y)

            ' AutoScrollPosition takes the positive amount scrolled, so it gets the negated
            ' offsets; since negating 0 gives 0, every branch sets (-x, -y).
            If x = 0 And y = 0 Then
                'X,Yともスクロールできない場合
                Panel1.AutoScrollPosition = New Point(0, 0)
            ElseIf x = 0 Then
                'Xがスクロールできない場合
                Panel1.AutoScrollPosition = New Point(0, -y)
            ElseIf y = 0 Then
                'Yがスクロールできない場合
                Panel1.AutoScrollPosition = New Point(-x, 0)
            Else
                'X,Yともスクロールできる場合
                Panel1.AutoScrollPosition = New Point(-x, -y)
            End If

        End If

    End Sub

    Private Sub EndDrag(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseUp

        'プレビュー画面がパネルからはみ出している場合かつマウスのボタンが左でマウスが押されている時
        If ((PictureBox1.Width > Me.Panel1.Width) Or (PictureBox1.Height > Me.Panel1.Height)) _
             AndAlso e.Button = Windows.Forms.MouseButtons.Left Then

            ' Clearing the flag makes MouseMove stop moving the image until the flag is set again.
            _hasChanged = False
            PictureBox1.Cursor = Cursors.Default

        End If

    End Sub
#End Region

End Class
End Namespace
