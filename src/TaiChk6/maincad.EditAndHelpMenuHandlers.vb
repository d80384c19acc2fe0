Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub WallOverlapCleanupClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 壁重複整理ToolStripMenuItem.Click
        ' ProcessCadData runs RemoveOverlappingEntities only while this flag is set.
        SakuzuTaisyouchk = True
        ' The wait cursor goes up after the flag is set and before the long pass. The flag and the
        ' cursor are both put back straight after ProcessCadData returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ProcessCadData()
        ' The flag is cleared right after this pass, so later calls to ProcessCadData from other
        ' paths skip the overlap removal.
        SakuzuTaisyouchk = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' The redraw comes last, once the flag and the cursor are back in their normal state.
        GamenSaihyoji()
    End Sub

    Private Sub DeselectClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択解除ToolStripMenuItem.Click
        ' ApplyCadColors turns every selection mark (column 7 = 5) back into its colour and redraws.
        _rowIndex = 0
        ApplyCadColors()
        属性編集ToolStripMenuItem.Enabled = False
        ' With the marks gone, attribute editing is turned off and the shared selected flag is
        ' cleared, so code that reads SentakuZumiChk sees no selection.
        SharedState.SentakuZumiChk = False
    End Sub

    ''' <summary>
    ''' Zeroes one back-data table and its count, chosen by AxisDisplay and Kaisu. AxisDisplay 1
    ''' picks the X table and 2 the Y table. AxisDisplay 0 picks the table of storey 1, 2 or 3. Any
    ''' other combination, such as AxisDisplay 3 or Kaisu 4, clears nothing but still redraws.
    ''' </summary>
    Private Sub DiscardBackDataClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 読込バックデータ破棄ToolStripMenuItem.Click
        Dim i, j As Integer
        ' The same table LoadDxfFile fills for the view on show.
        For i = 0 To 1000
            ' Rows 0 to 1000 and columns 0 to 9 are zeroed. The choice of table is tested again in
            ' every cell, so AxisDisplay 0 with Kaisu 2 zeroes only DxfData2.
            For j = 0 To 9
                If SharedState.AxisDisplay = 1 Then
                    SharedState.DxfDataX(i, j) = 0
                ElseIf SharedState.AxisDisplay = 2 Then
                    SharedState.DxfDataY(i, j) = 0
                ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                    SharedState.DxfData1(i, j) = 0
                ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                    SharedState.DxfData2(i, j) = 0
                ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                    SharedState.DxfData3(i, j) = 0
                End If
            Next j
        Next i
        ' The same choice resets the matching count, so the cleared table is also reported as
        ' empty.
        If SharedState.AxisDisplay = 1 Then
            SharedState.DxfDataXcount = 0
        ElseIf SharedState.AxisDisplay = 2 Then
            SharedState.DxfDataYcount = 0
        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
            SharedState.DxfData1count = 0
        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
            SharedState.DxfData2count = 0
        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
            SharedState.DxfData3count = 0
        End If
        GamenSaihyoji()
    End Sub

    Private Sub DeleteEnvironmentSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 環境設定削除ToolStripMenuItem.Click
        Dim FName As String
        ' The file written on closing, and the one the settings dialog writes.
        FName = SharedState.KihonFolder & TekuWinFileName()
        ' Dir returns an empty string when the file is missing. Only a file that exists is
        ' deleted, so a missing one raises no error.
        If Dir(FName) <> "" Then System.IO.File.Delete(FName)
        FName = SharedState.KihonFolder & Messages.ºў()
        If Dir(FName) <> "" Then System.IO.File.Delete(FName)
        ' Closing would write the settings file again.
        _settingsDirty = False
    End Sub

    Private Sub HelpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプToolStripMenuItem1.Click
        ' Show opens the help form without blocking the main window.
        HelpForm.Show()
    End Sub

    Private Sub AtticStorageLawClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小屋裏物置の関係法令ToolStripMenuItem.Click
        MessageBox.Show(Messages.KoyauraHoureiMessage(), Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub AvoidanceMeasureClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 回避措置ToolStripMenuItem.Click
        MessageBox.Show(Messages.KaihiSochiMessage(), Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ShowDataFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ確認１ToolStripMenuItem.Click
        ' As フォルダクリップ, an empty folder does nothing.
        If SharedState.DATADRIVE <> "" Then
            ' The folder path itself becomes the message text, under the INF1 caption.
            MessageBox.Show(SharedState.DATADRIVE, Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ShowBackupFolderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ確認２ToolStripMenuItem.Click
        ' As 退避フォルダ, an empty backup folder gets the message ERR24.
        If SharedState.TaihiDRIVE = "" Then
            MessageBox.Show(Messages.ERR24(), Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(SharedState.TaihiDRIVE, Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
End Namespace
