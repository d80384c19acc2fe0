' Shows version information in a dialog that centres itself horizontally over maincad and pauses
' maincad's Timer2 while it is open. SharedState.VersionFormChk is True from load until closing.
' On closing, maincad is enabled again and Timer2 restarts only when SharedState.JidoHozonChk is
' set.
Imports StructuralCalc

Namespace TaiChk6
Public Class Versionaa

    Dim strDir_Temp As String = System.IO.Path.GetTempPath
    Dim intTemp As Integer

    Private Sub Versionaa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 362
        Me.Height = 300
        ' Centres horizontally: with maincad at Left 100 and Width 1000, Left = Int(100 + (1000 -
        ' 362) / 2) = 419.
        Me.Left = Int(My.Forms.maincad.Left + (My.Forms.maincad.Width - Me.Width) / 2)
        Me.Top = My.Forms.maincad.Top + 100

        Labelバージョン.Text = SharedState.VERSION & SharedState.VERSIONSUB
        SharedState.VersionFormChk = True

        My.Forms.maincad.Timer2.Enabled = False
        If SharedState.PTypeChk = 1 Then Label仕様２.Text = "機能制限なし"

        LinkLabel1.Links.Add(0, 33, "http://www.syvilin.com/taitei.html")
        TextBox1.Text = "info@syvilin.com"
    End Sub

    Private Sub Versionaa_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SharedState.VersionFormChk = False
        My.Forms.maincad.Enabled = True
        If SharedState.JidoHozonChk Then My.Forms.maincad.Timer2.Enabled = True Else My.Forms.maincad.Timer2.Enabled = False
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Any error while reading the link data or starting the process jumps to Err1, so the
        ' click ends without a message.
        On Error GoTo Err1
        Dim target As String
        target = LinkLabel1.Links.Item(0).LinkData.ToString()
        System.Diagnostics.Process.Start(target)
Err1:
    End Sub

    Private Sub Button戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button戻る.Click
        ' Returns to the 362-pixel width set on load and hides the list and the extra buttons.
        Me.Width = 362
        ListBox1.Visible = False
        ButtonCopy.Visible = False
        Button戻る.Visible = False
        Button購入用1.Visible = False
        Button請求用1.Visible = False
        Button購入用2.Visible = False
        Button請求用2.Visible = False
    End Sub
End Class
End Namespace
