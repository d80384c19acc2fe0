' Loads each line of a text file into WallSpecCombo3, taking the file from KihonFolder or, if it
' is missing there, first copying it in from the startup folder. The file name is picked from two
' SharedState flags. The menu handler disables the window's menus and panels, sets KankyoChk, then
' shows the kankyo form.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub LoadComboItems()
        Dim fileName As String

        ' Four names are possible: for example, TaiShindanKOHO = 3 with TaiShindan = 1 gives nso,
        ' while any other KohO value with TaiShindan = 2 gives nsr.
        If SharedState.TaiShindanKOHO = 3 Then
            If SharedState.TaiShindan = 1 Then
                fileName = Messages.nso()
            Else
                fileName = Messages.nsp()
            End If
        ElseIf SharedState.TaiShindan = 1 Then
            fileName = Messages.nsq()
        Else
            fileName = Messages.nsr()
        End If

        ' Dir returns "" when nothing matches, and the paths are joined by plain concatenation, so
        ' the folder strings need a trailing separator.
        If Dir(SharedState.KihonFolder & fileName, FileAttribute.Normal) <> "" Then
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder & fileName, OpenMode.Input)
            Do While Not EOF(_fileNumber)
                WallSpecCombo3.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
            ' Returning here skips the copy branch, so an existing KihonFolder file is never
            ' overwritten.
            Exit Sub
        End If

        If Dir(Application.StartupPath & fileName, FileAttribute.Normal) <> "" Then
            If SharedState.FozonHenkoChk2 Then
                ' Passing True lets File.Copy overwrite an existing target.
                System.IO.File.Copy(Application.StartupPath & fileName, SharedState.KihonFolder & fileName, True)
            Else
                FileCopy(Application.StartupPath & fileName, SharedState.KihonFolder & fileName)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder & fileName, OpenMode.Input)
            Do While Not EOF(_fileNumber)
                WallSpecCombo3.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
        Else
            ' With neither copy present, the combo gets no items and only _loadFailed records it.
            MessageBox.Show(Messages.nzr(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            _loadFailed = True
        End If
    End Sub

    Private Sub OpenEnvironmentSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles 環境設定ToolStripMenuItem.Click
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False

        ' Lets pending messages, such as repaints of the disabled menus, run before the remaining
        ' controls are disabled.
        Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False

        Panel座標面積.Enabled = False
        main_bord.Enabled = False

        TabControl1.Enabled = False

        SharedState.KankyoChk = True

        My.Forms.kankyo.Show()
    End Sub

End Class
End Namespace
