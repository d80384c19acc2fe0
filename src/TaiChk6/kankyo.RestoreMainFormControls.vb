' Hands control back to the main window when this form closes: it re-enables the main window's
' menus, panels, drawing area and toolbar, clears the flag marking this form open, sets the
' recalculation flag, and starts or stops the autosave timer from the shared setting. Some items
' depend on AxisDisplay: editing, view and the input-state panel only when it is 0, printing only
' when it is 4.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    ' 【モジュール】kankyo
    ' 【機能】画面イベント

    'フォームが閉じられる時
    Private Sub RestoreMainFormControls(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim sMsg As String = ""

        'メニュー使えるようにする
            '----------------------------------------------------------------
            maincad.ファイルToolStripMenuItem.Enabled = True
            ' When the count is zero the history menu is not touched, so it keeps whatever state
            ' it had.
            If KOJIFOLDACount > 0 Then
                maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If
            ' For any other AxisDisplay value these menus are not disabled here; they keep their
            ' current state.
            If AxisDisplay = 0 Then
                maincad.編集ToolStripMenuItem.Enabled = True
                maincad.表示ToolStripMenuItem.Enabled = True
            End If
        '印刷
            If AxisDisplay = 4 Then
                maincad.印刷ToolStripMenuItem.Enabled = True
            End If
        '環境設定
            maincad.環境設定ToolStripMenuItem.Enabled = True
        '環境ヘルプ
            maincad.ヘルプToolStripMenuItem.Enabled = True
            ' DoEvents processes pending window messages so the re-enabled menus can repaint
            ' before the remaining controls are restored.
            System.Windows.Forms.Application.DoEvents()
        '----------------------------------------------------------------


        '入力状態のGroupBox使用できるようにする
        '----------------------------------------------------------------
            If AxisDisplay = 0 Then
                maincad.Panel入力状態.Enabled = True
            End If


        'ファイル・データ分類のGroupBox使用できるようにする
            maincad.GroupBox1.Enabled = True
        '入力ファイルのGroupBox使用できるようにする
            maincad.GroupBox2.Enabled = True
        'ステータスバー使用できるようにする
            maincad.Panel座標面積.Enabled = True
        '作図ペイン
            maincad.main_bord.Enabled = True
        '座標移動バー使用できるようにする
            maincad.ToolStrip1.Enabled = True
        'タブコントロール
            maincad.TabControl1.Enabled = True

        'フラグ
            '----------------------------------------------------------------
            KankyoFormChk = False

        '再計算を行うフラグをオンに設定する(オン）
            '----------------------------------------------------------------
            KaberyoSaiKeisanChk = True

        '自動保存が有効な場合
        If SharedState.JidoHozonChk = True Then

            'タイマー起動
            maincad.Timer2.Enabled = True

        Else

            'タイマー停止
            maincad.Timer2.Enabled = False

        End If

    End Sub

End Class
End Namespace
