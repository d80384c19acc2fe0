' Event handlers for a print-selection form that keep its page checkboxes, control enablement and
' a few shared flags in step with each other. The bulk-toggle handlers check only the boxes that
' are enabled but clear their groups without looking at Enabled. They also disable the
' framing-direction options whenever the matching counts are zero. Other handlers copy the joint
' option onto the maincad form and a shared flag, lock the page-range controls while a table of
' contents is printed, and switch off the layout groups for the direct-bearing page.
' FillWallTeigenList picks one of three 34-column arrays by FloorDisplay and loads its rows into
' ListBox4 as delimited lines.
Option Strict Off
Option Explicit On
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works as a toggle keyed on Check平面接合: if it is unchecked the whole plane group is checked,
    ''' otherwise the whole group is cleared. Nothing happens unless every required box in the group
    ''' is enabled. When TaiShindan is 1 the group leaves out Check平面劣化 and Check面積壁長ライン図.
    ''' </summary>
    Private Sub SyncPlaneChecks(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TaiShindan = 1 Then
            If Check平面改修.Enabled = True And Check平面接合.Enabled = True And Check平面基礎.Enabled = True And Check平面外内壁高.Enabled = True Then
                If Check平面接合.Checked = False Then
                    ' Check平面改修 joins the group only when SindanNaiyoChk is 2, 4 or 5. For
                    ' example, a value of 3 checks the rest of the group but leaves this box
                    ' unchecked.
                    If SindanNaiyoChk = 2 Or SindanNaiyoChk = 4 Or SindanNaiyoChk = 5 Then
                        Check平面改修.Checked = True
                    Else
                        Check平面改修.Checked = False
                    End If
                    Check平面接合.Checked = True
                    Check平面基礎.Checked = True
                    Check平面外内壁高.Checked = True
                    ' Optional box, checked only if it is enabled, whereas the clearing branch
                    ' below clears it unconditionally.
                    If Check平面壁高さ.Enabled = True Then Check平面壁高さ.Checked = True
                Else
                    Check平面改修.Checked = False
                    Check平面接合.Checked = False
                    Check平面基礎.Checked = False
                    Check平面外内壁高.Checked = False
                    Check平面壁高さ.Checked = False
                End If
            End If
        Else
            ' Same toggle as above, except that the deterioration box must also be enabled and is
            ' toggled with the rest.
            If Check平面改修.Enabled = True And Check平面接合.Enabled = True And Check平面基礎.Enabled = True And Check平面劣化.Enabled = True And Check平面外内壁高.Enabled = True Then
                If Check平面接合.Checked = False Then
                    If SindanNaiyoChk = 2 Or SindanNaiyoChk = 4 Or SindanNaiyoChk = 5 Then
                        Check平面改修.Checked = True
                    Else
                        Check平面改修.Checked = False
                    End If
                    Check平面接合.Checked = True
                    Check平面基礎.Checked = True
                    Check平面劣化.Checked = True
                    Check平面外内壁高.Checked = True
                    If Check平面壁高さ.Enabled = True Then Check平面壁高さ.Checked = True
                    ' Like Check平面壁高さ, this box is checked only if enabled but always cleared in
                    ' the branch below.
                    If Check面積壁長ライン図.Enabled = True Then Check面積壁長ライン図.Checked = True
                Else
                    Check平面改修.Checked = False
                    Check平面接合.Checked = False
                    Check平面基礎.Checked = False
                    Check平面劣化.Checked = False
                    Check平面外内壁高.Checked = False
                    Check平面壁高さ.Checked = False
                    Check面積壁長ライン図.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking selects every enabled framing page and the supplementary notes. The N-value and
    ''' hardware pages are checked as one block, and only when CheckＮ値一覧 is enabled. Unchecking
    ''' clears all of these boxes regardless of Enabled.
    ''' </summary>
    Private Sub OnAllPagesCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check全頁選択.CheckedChanged
        If Check全頁選択.Checked Then
            '全頁選択
            Check全頁選択.Text = Messages.ilk()
            Check全頁選択.BackColor = Color.FromArgb(192, 255, 255)
            ' Disabled framing directions stay unchecked here.
            If Check軸組Ｘ方向.Enabled = True Then Check軸組Ｘ方向.Checked = True
            If Check軸組Ｙ方向.Enabled = True Then Check軸組Ｙ方向.Checked = True
            If Check軸組斜め方向.Enabled = True Then Check軸組斜め方向.Checked = True
            If CheckＮ値一覧.Enabled = True Then
                CheckＮ値一覧.Checked = True
                Check平面図金物.Checked = True
                Check金物一覧表.Checked = True
                Check金物数量.Checked = True
                Check壁倍率表示.Checked = True
                CheckＮ値表示.Checked = True
            End If
            Check補足説明.Checked = True
        Else
            '全頁選択の解除をした時に全てのチェックを解除
            Check全頁選択.Text = Messages.ill()
            Check全頁選択.BackColor = Color.FromKnownColor(KnownColor.Control)
            Check軸組Ｘ方向.Checked = False
            Check軸組Ｙ方向.Checked = False
            Check軸組斜め方向.Checked = False
            CheckＮ値一覧.Checked = False
            Check金物一覧表.Checked = False
            Check平面図金物.Checked = False
            Check金物数量.Checked = False
            Check壁倍率表示.Checked = False
            CheckＮ値表示.Checked = False
            Check補足説明.Checked = False
        End If
        'プレビュー失敗防止 Ｘ方向が無い場合の対策
        If SinCount = 0 Then
            ' This block runs after either branch, so with SinCount 0 the X and Y framing boxes
            ' end up unchecked and disabled even if they were just checked above. Nothing here
            ' re-enables them when the count is non-zero.
            Check軸組Ｘ方向.Checked = False
            Check軸組Ｘ方向.Enabled = False
            Label1.Enabled = False
            Label2.Enabled = False
            Text軸組Ｘ方向Ｙ名.Enabled = False
            Check軸組Ｙ方向.Checked = False
            Check軸組Ｙ方向.Enabled = False
            Label3.Enabled = False
            Label5.Enabled = False
            Text軸組Ｙ方向Ｘ名.Enabled = False
        End If
        '50615
        'プレビュー失敗防止 斜め軸組みの場合の対策
        If NanameSinCount = 0 Then
            ' The diagonal framing controls follow the same rule with NanameSinCount,
            ' independently of the X/Y block.
            Check軸組斜め方向.Checked = False
            Check軸組斜め方向.Enabled = False
            Label4.Enabled = False
            Label6.Enabled = False
            Text軸組斜め軸.Enabled = False
        End If

    End Sub



    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonキャンセル.Click

        Me.Close()

    End Sub

    Private Sub OnPlaceholderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub

    Private Sub OnTocPrintChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check目次印刷.CheckedChanged
        '目次を印刷する場合、ページを選択して印刷するを無効にする
        If Check目次印刷.Checked = True Then
            ' While the table of contents is printed, page printing is forced on and locked, and
            ' the start number is pinned at 1. With Option Strict Off the integer is converted to
            ' the text "1".
            Checkページ印刷.Checked = True
            Checkページ印刷.Enabled = False
            Label11.Enabled = False
            Text印刷開始番号.Enabled = False
            Text印刷開始番号.Text = 1
        Else
            ' Unchecking clears and unlocks the page option but keeps whatever start number is
            ' already in the box.
            Checkページ印刷.Checked = False
            Checkページ印刷.Enabled = True
            Label11.Enabled = True
            Text印刷開始番号.Enabled = True
        End If

    End Sub

    Private Sub ReservedPlaceholderOne()

    End Sub

    Private Sub ReservedPlaceholderTwo()

    End Sub

    ''' <summary>
    ''' Fills ListBox4 with one line per wall row from the array chosen by FloorDisplay: 1 selects
    ''' KabeTeigen2, 2 selects KabeTeigen3, and any other value selects KabeTeigen1. Each line joins
    ''' columns 1 to 34 of a row with Messages.ilj() between them. Rows run from 1 to the matching
    ''' count, so a count of 0 leaves the list empty.
    ''' </summary>
    Private Sub FillWallTeigenList()
        Dim i As Integer
        Dim strLi As String
        Dim wallsum As Single

        strLi = ""
        wallsum = 0

        ' Sorting is turned off before items are added so the list keeps the array's row order,
        ' with row i at list index i - 1.
        ListBox4.Sorted = False '70619

        If FloorDisplay <> 1 Then
            If FloorDisplay <> 2 Then
                ListBox4.Items.Clear()
                ' FloorDisplay is neither 1 nor 2 on this path.
                For i = 1 To KabeTeigen1Count
                    strLi = KabeTeigen1(i, 1) & Messages.ilj() & KabeTeigen1(i, 2) & Messages.ilj() & KabeTeigen1(i, 3) & Messages.ilj() & KabeTeigen1(i, 4) & Messages.ilj() & KabeTeigen1(i, 5) _
                        & Messages.ilj() & KabeTeigen1(i, 6) & Messages.ilj() & KabeTeigen1(i, 7) & Messages.ilj() & KabeTeigen1(i, 8) & Messages.ilj() & KabeTeigen1(i, 9) & Messages.ilj() & KabeTeigen1(i, 10) & Messages.ilj() & KabeTeigen1(i, 11) & Messages.ilj() & KabeTeigen1(i, 12) & Messages.ilj() & KabeTeigen1(i, 13) _
                        & Messages.ilj() & KabeTeigen1(i, 14) & Messages.ilj() & KabeTeigen1(i, 15) & Messages.ilj() & KabeTeigen1(i, 16) & Messages.ilj() & KabeTeigen1(i, 17) & Messages.ilj() & KabeTeigen1(i, 18) & Messages.ilj() & KabeTeigen1(i, 19) & Messages.ilj() & KabeTeigen1(i, 20) & Messages.ilj() & KabeTeigen1(i, 21) & Messages.ilj() & KabeTeigen1(i, 22) & Messages.ilj() & KabeTeigen1(i, 23) & Messages.ilj() & KabeTeigen1(i, 24) & Messages.ilj() & KabeTeigen1(i, 25) & Messages.ilj() & KabeTeigen1(i, 26) & Messages.ilj() & KabeTeigen1(i, 27) & Messages.ilj() & KabeTeigen1(i, 28) & Messages.ilj() & KabeTeigen1(i, 29) & Messages.ilj() & KabeTeigen1(i, 30) & Messages.ilj() & KabeTeigen1(i, 31) & Messages.ilj() & KabeTeigen1(i, 32) & Messages.ilj() & KabeTeigen1(i, 33) & Messages.ilj() & KabeTeigen1(i, 34)

                    ListBox4.Items.Add(strLi)
                Next i

                Exit Sub
            End If
        Else
            ' FloorDisplay is 1 on this path.
            ListBox4.Items.Clear()
            For i = 1 To KabeTeigen2Count
                strLi = KabeTeigen2(i, 1) & Messages.ilj() & KabeTeigen2(i, 2) & Messages.ilj() & KabeTeigen2(i, 3) & Messages.ilj() & KabeTeigen2(i, 4) & Messages.ilj() & KabeTeigen2(i, 5) _
                     & Messages.ilj() & KabeTeigen2(i, 6) & Messages.ilj() & KabeTeigen2(i, 7) & Messages.ilj() & KabeTeigen2(i, 8) & Messages.ilj() & KabeTeigen2(i, 9) & Messages.ilj() & KabeTeigen2(i, 10) & Messages.ilj() & KabeTeigen2(i, 11) & Messages.ilj() & KabeTeigen2(i, 12) & Messages.ilj() & KabeTeigen2(i, 13) _
                   & Messages.ilj() & KabeTeigen2(i, 14) & Messages.ilj() & KabeTeigen2(i, 15) & Messages.ilj() & KabeTeigen2(i, 16) & Messages.ilj() & KabeTeigen2(i, 17) & Messages.ilj() & KabeTeigen2(i, 18) & Messages.ilj() & KabeTeigen2(i, 19) & Messages.ilj() & KabeTeigen2(i, 20) & Messages.ilj() & KabeTeigen2(i, 21) & Messages.ilj() & KabeTeigen2(i, 22) & Messages.ilj() & KabeTeigen2(i, 23) & Messages.ilj() & KabeTeigen2(i, 24) & Messages.ilj() & KabeTeigen2(i, 25) & Messages.ilj() & KabeTeigen2(i, 26) & Messages.ilj() & KabeTeigen2(i, 27) & Messages.ilj() & KabeTeigen2(i, 28) & Messages.ilj() & KabeTeigen2(i, 29) & Messages.ilj() & KabeTeigen2(i, 30) & Messages.ilj() & KabeTeigen2(i, 31) & Messages.ilj() & KabeTeigen2(i, 32) & Messages.ilj() & KabeTeigen2(i, 33) & Messages.ilj() & KabeTeigen2(i, 34)

                ListBox4.Items.Add(strLi)
            Next i

            Exit Sub
        End If

        ' Reached only when FloorDisplay is 2, because the other two branches exit early.
        ListBox4.Items.Clear()
        For i = 1 To KabeTeigen3Count
            strLi = KabeTeigen3(i, 1) & Messages.ilj() & KabeTeigen3(i, 2) & Messages.ilj() & KabeTeigen3(i, 3) & Messages.ilj() & KabeTeigen3(i, 4) & Messages.ilj() & KabeTeigen3(i, 5) _
                & Messages.ilj() & KabeTeigen3(i, 6) & Messages.ilj() & KabeTeigen3(i, 7) & Messages.ilj() & KabeTeigen3(i, 8) & Messages.ilj() & KabeTeigen3(i, 9) & Messages.ilj() & KabeTeigen3(i, 10) & Messages.ilj() & KabeTeigen3(i, 11) & Messages.ilj() & KabeTeigen3(i, 12) & Messages.ilj() & KabeTeigen3(i, 13) _
                & Messages.ilj() & KabeTeigen3(i, 14) & Messages.ilj() & KabeTeigen3(i, 15) & Messages.ilj() & KabeTeigen3(i, 16) & Messages.ilj() & KabeTeigen3(i, 17) & Messages.ilj() & KabeTeigen3(i, 18) & Messages.ilj() & KabeTeigen3(i, 19) & Messages.ilj() & KabeTeigen3(i, 20) & Messages.ilj() & KabeTeigen3(i, 21) & Messages.ilj() & KabeTeigen3(i, 22) & Messages.ilj() & KabeTeigen3(i, 23) & Messages.ilj() & KabeTeigen3(i, 24) & Messages.ilj() & KabeTeigen3(i, 25) & Messages.ilj() & KabeTeigen3(i, 26) & Messages.ilj() & KabeTeigen3(i, 27) & Messages.ilj() & KabeTeigen3(i, 28) & Messages.ilj() & KabeTeigen3(i, 29) & Messages.ilj() & KabeTeigen3(i, 30) & Messages.ilj() & KabeTeigen3(i, 31) & Messages.ilj() & KabeTeigen3(i, 32) & Messages.ilj() & KabeTeigen3(i, 33) & Messages.ilj() & KabeTeigen3(i, 34)

            ListBox4.Items.Add(strLi)

        Next i

    End Sub
    Private Sub ReservedPlaceholderThree()
    End Sub

    ''' <summary>
    ''' Copies the joint option onto the maincad form's checkbox, its highlight colour, its menu
    ''' item and its summary checkbox, and also into the shared SetugoSiyoChk flag, so both forms
    ''' carry the same setting. FillKanaCounts is called on both branches, after the flag has been
    ''' updated.
    ''' </summary>
    Private Sub OnJointCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check接合.CheckedChanged
        If Check接合.Checked Then
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
            maincad.Check接合.Checked = True
            maincad.Check接合.BackColor = Color.FromArgb(192, 255, 255)
            maincad.接合部仕様ToolStripMenuItem.Checked = True
            maincad.Check概要接合部.Checked = True
            SetugoSiyoChk = True
        Else
            Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            maincad.Check接合.Checked = False
            maincad.Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            maincad.接合部仕様ToolStripMenuItem.Checked = False
            maincad.Check概要接合部.Checked = False
            SetugoSiyoChk = False
        End If
        FillKanaCounts()

    End Sub

    ''' <summary>
    ''' Checking the direct-bearing option selects Radio全頁印刷無, disables both option groups, clears
    ''' the A3 plan box and enables the A3 preview button. Unchecking re-enables GroupBox1 and
    ''' disables the A3 preview. It re-enables GroupBox2 only when _allowSecondGroup is True. The
    ''' earlier radio choice and the A3 box are not restored.
    ''' </summary>
    Private Sub OnDirectBearingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check直下率.CheckedChanged

        If Check直下率.Checked = True Then
            Radio全頁印刷無.Checked = True
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            Check平面図Ａ３.Checked = False
            ButtonプレビューＡ３.Enabled = True
        Else
            GroupBox1.Enabled = True
            If _allowSecondGroup = True Then GroupBox2.Enabled = True
            ButtonプレビューＡ３.Enabled = False
        End If
    End Sub

End Class
End Namespace
