' Runs when the print form closes to hand control back to the main window and keep the form's
' print choices. It re-enables the main window's menus and panels, puts back the saved axis
' display and clears InsatuFormChk. It then copies the chosen printer, paper feed and display
' options into fixed slots of KankyoSettei. Finally it sets Timer2 from JidoHozonChk and activates
' the main window.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    Private Sub PrintFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim frmClose As String = ""
        maincad.ファイルToolStripMenuItem.Enabled = True
        ' The load-history menu is turned on only when KOJIFOLDACount is above zero; otherwise its
        ' enabled state is left unchanged.
        If KOJIFOLDACount > 0 Then
            maincad.読込履歴ToolStripMenuItem.Enabled = True
        End If
        maincad.印刷ToolStripMenuItem.Enabled = True
        maincad.環境設定ToolStripMenuItem.Enabled = True
        maincad.ヘルプToolStripMenuItem.Enabled = True
        Application.DoEvents()
        maincad.Panel入力状態.Enabled = True
        maincad.GroupBox1.Enabled = True
        maincad.GroupBox2.Enabled = True
        maincad.ToolStrip1.Enabled = True
        maincad.main_bord.Enabled = True
        AxisDisplay = _axisDisplay
        InsatuFormChk = False
        ' The trimmed printer name goes into slot 60 and Pinsatu, so both hold the same text.
        KankyoSettei(60) = Trim(Comboプリンター.Text)
        Pinsatu = KankyoSettei(60)

        ' Each checkbox is stored as 1 when checked and 0 when not; an unchecked feed-method box
        ' gives KankyoSettei(400) = 0.
        If Not Check給紙方法.Checked Then
            KankyoSettei(400) = 0
        Else
            KankyoSettei(400) = 1
        End If
        KankyoSettei(401) = Combo給紙.Text
        ' Slots 402 and 404–407 take the form's cached fields rather than control values; slots
        ' 403 and 408 are not written here.
        KankyoSettei(402) = _cachedFeedSetting
        KankyoSettei(404) = _feedOffsetSetting
        KankyoSettei(405) = _layoutData
        KankyoSettei(406) = _sheetData
        KankyoSettei(407) = _labelSource
        If Check金物数量.Checked Then
            KankyoSettei(409) = 1
        Else
            KankyoSettei(409) = 0
        End If
        '====================================表示
        If Check壁倍率表示.Checked Then
            KankyoSettei(410) = 1
        Else
            KankyoSettei(410) = 0
        End If
        If CheckＮ値表示.Checked Then
            KankyoSettei(411) = 1
        Else
            KankyoSettei(411) = 0
        End If
        If Check室名表示.Checked Then
            KankyoSettei(412) = 1
        Else
            KankyoSettei(412) = 0
        End If
        If Check頁印刷中央下.Checked Then
            KankyoSettei(413) = 1
        Else
            KankyoSettei(413) = 0
        End If
        If Checkズレ修正.Checked Then
            KankyoSettei(414) = 1
        Else
            KankyoSettei(414) = 0
        End If
        '======================================================
        If JidoHozonChk Then
            maincad.Timer2.Enabled = True
        Else
            maincad.Timer2.Enabled = False
        End If
        maincad.Activate()
    End Sub

End Class
End Namespace
