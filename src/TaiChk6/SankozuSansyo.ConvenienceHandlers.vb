Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One flag shared by every box in the two handler lists below. SelectTextOnEnter sets it when
    ''' focus arrives by mouse, and SelectTextOnMouseDown consumes it and clears it, so select-all
    ''' is reapplied once per focus entry.
    ''' </summary>
    Dim _selectAllOnMouseDown As Boolean = False

    ''' <summary>
    ''' Only parent boxes are set here. CheckedChanged fires only when the value actually changes,
    ''' so a parent that is already unticked runs no handler and does not set HozonCHK.
    ''' </summary>
    Private Sub ClearAgedLocationChecks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button存在部位クリア.Click
        ' Unticking a parent raises its own CheckedChanged, which clears and disables its children.
        AgedStorageCheck10.Checked = False
        AgedStorageCheck20.Checked = False
        AgedStorageCheck30.Checked = False
        AgedStorageCheck40.Checked = False
        AgedStorageCheck50.Checked = False
        AgedStorageCheck60.Checked = False
        AgedStorageCheck70.Checked = False
        AgedStorageCheck80.Checked = False
        AgedStorageCheck90.Checked = False
        Check老朽Ｂ存１０.Checked = False
        Check老朽Ｂ存２０.Checked = False
        Check老朽Ｂ存３０.Checked = False
        AgedStorageBCheck40.Checked = False
        AgedStorageBCheck50.Checked = False
        ' The seven interior parents, 10 to 70, close the list; no child box is touched directly
        ' in this method.
        Check老朽内存１０.Checked = False
        Check老朽内存２０.Checked = False
        Check老朽内存３０.Checked = False
        Check老朽内存４０.Checked = False
        Check老朽内存５０.Checked = False
        Check老朽内存６０.Checked = False
        Check老朽内存７０.Checked = False
    End Sub

    ''' <summary>
    ''' Val reads only a leading number, so a label that starts with no digits counts as 0 rather
    ''' than stopping the method; only a blank label exits early.
    ''' </summary>
    Private Sub ComputeBuildingAge(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button築年数.Click
        ' The two labels hold the western years of the survey and of completion.
        If Label調査西暦年.Text = "" Or Label調査竣工西暦年.Text = "" Then Exit Sub
        ' The difference is written as text and can be negative when the completion year is the
        ' later one.
        Text調査竣工築年.Text = Val(Label調査西暦年.Text) - Val(Label調査竣工西暦年.Text)
    End Sub

    Private Sub ToggleTopMost(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check最前面.CheckedChanged
        ' Runs on any change to the box, including one made from code.
        Me.TopMost = Check最前面.Checked
    End Sub

    ''' <summary>
    ''' sender is typed Object, so SelectAll is bound at run time; every control added to this
    ''' Handles list must expose SelectAll.
    ''' </summary>
    Private Sub SelectTextOnEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    Text伝統柱寸法.Enter, Text報告年.Enter, Text報告年2.Enter, Text報告日.Enter, Text報告日2.Enter, Text報告月.Enter, Text報告月2.Enter, Text老朽内存事象.Enter, _
    Text老朽外存事象.Enter, Text老朽Ｂ存事象.Enter, Text聞取土塗厚.Enter, Text聞取筋１.Enter, Text聞取筋２.Enter, Text調査地階床.Enter, Text調査外壁材.Enter, Text調査屋根材.Enter, _
    Text調査工事内容３.Enter, Text調査工事内容４.Enter, Text調査工事施工４.Enter, Text調査工事特記.Enter, Text調査工事種別４.Enter, Text調査年.Enter, Text調査延べ床.Enter, Text調査日.Enter, _
    Text調査月.Enter, Text調査柱スパン.Enter, Text調査柱径.Enter, Text調査構造特記.Enter, Text調査樋材.Enter, Text調査申込住所.Enter, Text調査申込氏名.Enter, Text調査申込郵番.Enter, _
    Text調査申込電話.Enter, Text調査短辺スパン.Enter, Text調査竣工年.Enter, Text調査竣工月.Enter, Text調査竣工築年.Enter, Text調査階数地上.Enter, Text調査階数地下.Enter, Text調査１階小屋.Enter, _
    Text調査１階床.Enter, Text調査２階小屋.Enter, Text調査２階床.Enter, Text調査３階小屋.Enter, Text調査３階床.Enter
        sender.SelectAll()
        ' A click that gives focus would replace the selection with a caret, so the next MouseDown
        ' selects all once more.
        If Control.MouseButtons <> MouseButtons.None Then
            ' Focus given by Tab or by code leaves the flag False, so a later click in the same
            ' box places the caret normally.
            _selectAllOnMouseDown = True
        End If
    End Sub

    ''' <summary>
    ''' The Handles list must match the Enter list. A box missing here would leave the flag set
    ''' until the next MouseDown on some other box, which would then select all.
    ''' </summary>
    Private Sub SelectTextOnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    Text伝統柱寸法.MouseDown, Text報告年.MouseDown, Text報告年2.MouseDown, Text報告日.MouseDown, Text報告日2.MouseDown, Text報告月.MouseDown, Text報告月2.MouseDown, Text老朽内存事象.MouseDown, _
    Text老朽外存事象.MouseDown, Text老朽Ｂ存事象.MouseDown, Text聞取土塗厚.MouseDown, Text聞取筋１.MouseDown, Text聞取筋２.MouseDown, Text調査地階床.MouseDown, Text調査外壁材.MouseDown, Text調査屋根材.MouseDown, _
    Text調査工事内容３.MouseDown, Text調査工事内容４.MouseDown, Text調査工事施工４.MouseDown, Text調査工事特記.MouseDown, Text調査工事種別４.MouseDown, Text調査年.MouseDown, Text調査延べ床.MouseDown, Text調査日.MouseDown, _
    Text調査月.MouseDown, Text調査柱スパン.MouseDown, Text調査柱径.MouseDown, Text調査構造特記.MouseDown, Text調査樋材.MouseDown, Text調査申込住所.MouseDown, Text調査申込氏名.MouseDown, Text調査申込郵番.MouseDown, _
    Text調査申込電話.MouseDown, Text調査短辺スパン.MouseDown, Text調査竣工年.MouseDown, Text調査竣工月.MouseDown, Text調査竣工築年.MouseDown, Text調査階数地上.MouseDown, Text調査階数地下.MouseDown, Text調査１階小屋.MouseDown, _
    Text調査１階床.MouseDown, Text調査２階小屋.MouseDown, Text調査２階床.MouseDown, Text調査３階小屋.MouseDown, Text調査３階床.MouseDown
        If _selectAllOnMouseDown = True Then
            sender.SelectAll()
            ' Cleared at once, so only the first MouseDown after the Enter selects all.
            _selectAllOnMouseDown = False
        End If
    End Sub

End Class
End Namespace
