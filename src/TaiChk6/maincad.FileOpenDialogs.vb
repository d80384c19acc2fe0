' Two file-open routines of the main form lock the form's menus and controls, show the shared
' OpenFileDialog1, then unlock them. OpenInputFile sets up the dialog from _fileDialogMode and,
' after the dialog, re-enables menus according to SharedState.AxisDisplay. OpenDxfFile picks a
' start folder from SharedState.DxfDrive or SharedState.KihonFolder and refuses paths that are too
' deep. It passes accepted files to LoadDxfFile, redraws through GamenSaihyoji and stores the
' file's folder back into SharedState.DxfDrive for the next call. Both use the same dialog object,
' so settings one routine leaves on it carry over into the other.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the OpenInputFile dialog setup: 1 starts in the program folder and 2 in
    ''' SharedState.KihonFolder; any other value leaves the title, filter and folder the shared
    ''' dialog last had, for instance from OpenDxfFile.
    ''' </summary>
    Dim _fileDialogMode As Integer
    '********************************************************
    '*　（カスタム）読込み処理　　　　　　　　　　　　　　　*
    '********************************************************
    Private Sub OpenInputFile()

        Dim resg1 As System.Windows.Forms.DialogResult

        Dim strFolder As String

        ' Holds the input panel's Enabled state from before the lock, so it is put back as it was
        ' rather than forced on.
        Dim mjif As Boolean = False

        '作業フォルダ変数初期化
        strFolder = ""

        'メニューコントロール
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False

        'コントロールコントロール
        mjif = Panel入力状態.Enabled
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' Pumps pending messages so the locked controls repaint before the modal dialog takes
        ' over.
        System.Windows.Forms.Application.DoEvents()

        ToolStrip1.Enabled = False
        main_bord.Enabled = False
        TabControl1.Enabled = False

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ValidateNames = True

If _fileDialogMode = 1 Then
        OpenFileDialog1.InitialDirectory = System.Windows.Forms.Application.StartupPath
        OpenFileDialog1.Title = Messages.ofp()
        OpenFileDialog1.Filter = Messages.ofq()

    ElseIf _fileDialogMode = 2 Then
        OpenFileDialog1.InitialDirectory = SharedState.KihonFolder
        OpenFileDialog1.Title = Messages.ofr()
        OpenFileDialog1.Filter = Messages.ofs()

End If


        ' Clears the previous pick so the dialog does not open with the last file name filled in.
        OpenFileDialog1.FileName = ""

        resg1 = OpenFileDialog1.ShowDialog()

        If resg1 <> System.Windows.Forms.DialogResult.OK Then
        End If

        ファイルToolStripMenuItem.Enabled = True
        ' The history menu is unlocked only when at least one folder is recorded; otherwise it
        ' stays disabled.
        If SharedState.KOJIFOLDACount > 0 Then 読込履歴ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = mjif
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip1.Enabled = True
        main_bord.Enabled = True
        TabControl1.Enabled = True

        ' With AxisDisplay 4 only the print menu reopens and edit and view stay locked; with any
        ' other value edit and view reopen and print stays locked.
        If SharedState.AxisDisplay = 4 Then
            印刷ToolStripMenuItem.Enabled = True
        Else
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            表示２ToolStripMenuItem.Enabled = True
        End If

    End Sub
    '********************************************************
    '　（カスタム）読込みＤＸＦ処理　　　　　　　　　　　　　*
    '********************************************************
    Private Sub OpenDxfFile()

        Dim resg As System.Windows.Forms.DialogResult

        Dim sita As String
        Dim nagasa As Integer
        Dim selind As Integer

        Dim strFolder As String
        Dim ttFolder As String
        Dim KaFolder As String
        Dim i As Integer
        ' Keeps the edit, view and print menus' prior states, so a refused file gives them back as
        ' the page had them.
        Dim menusWere As Boolean()

        strFolder = ""
        ttFolder = ""
        KaFolder = ""

        selind = 0
        nagasa = 0

        'メニューコントロール
        menusWere = {編集ToolStripMenuItem.Enabled, 表示ToolStripMenuItem.Enabled, 表示２ToolStripMenuItem.Enabled, 印刷ToolStripMenuItem.Enabled}
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        System.Windows.Forms.Application.DoEvents()

        'コントロールコントロール
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False
        TabControl1.Enabled = False

        OpenFileDialog1.Title = Messages.ofm()

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.ValidateNames = True

        ' An empty DxfDrive means no DXF folder has been remembered yet, so the base folder is
        ' used when it exists and the user's Documents folder otherwise.
        If SharedState.DxfDrive = "" Then
            If System.IO.Directory.Exists(SharedState.KihonFolder) = True Then

                OpenFileDialog1.InitialDirectory = SharedState.KihonFolder

            Else
                OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

            End If


        Else
            OpenFileDialog1.InitialDirectory = SharedState.DxfDrive
        End If

        OpenFileDialog1.Filter = Messages.ofn()
        OpenFileDialog1.FileName = ""

        resg = OpenFileDialog1.ShowDialog()

        If resg = System.Windows.Forms.DialogResult.OK Then

            sita = OpenFileDialog1.FileName

            selind += 1

            ' Counts the nqf() markers by cutting the path after each one. selind starts at 1, so
            ' a path with 0 to 10 markers runs out of markers and jumps to q1003, while an 11th
            ' marker pushes selind to 12 and ends the loop.
            While selind <= 11
                If InStr(sita, Messages.nqf()) > 0 Then

                    nagasa = InStr(sita, Messages.nqf())

                    sita = Mid(sita, nagasa + 1)
                    selind += 1


                Else
                    GoTo q1003


                End If

            End While

            ' Only reached when the path held 11 or more separators; edit, view and print get
            ' back their prior states here and the other menus are restored at q1002.
            MessageBox.Show(Messages.ofo(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            編集ToolStripMenuItem.Enabled = menusWere(0)
            表示ToolStripMenuItem.Enabled = menusWere(1)
            表示２ToolStripMenuItem.Enabled = menusWere(2)
            印刷ToolStripMenuItem.Enabled = menusWere(3)
            GoTo q1002

q1003:
            LoadDxfFile()

            一般表示ToolStripMenuItem.Checked = False
            一般バックデータ表示ToolStripMenuItem.Checked = False
            バックデータ表示ToolStripMenuItem.Checked = True
            ' Shows the display-mode menu items, with back data display chosen, now that a DXF
            ' drawing is loaded.
            ToolStripSeparator27.Visible = True
            一般表示ToolStripMenuItem.Visible = True
            一般バックデータ表示ToolStripMenuItem.Visible = True
            バックデータ表示ToolStripMenuItem.Visible = True

            System.Windows.Forms.Application.DoEvents()

            '上下階枠の表示
            If SharedState.Kaidate > 0 Then
                Me.Panel上下階枠.Enabled = True
            End If

            GamenSaihyoji()

            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            表示２ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True

            ' Rebuilds the remembered folder. Each pass appends the path up to and including the
            ' next marker, so after the last marker DxfDrive holds everything before the file
            ' name. Accepted paths have at most 10 markers, so the 11 passes always reach the last
            ' one.
            SharedState.DxfDrive = ""
            sita = OpenFileDialog1.FileName
            '選択したファイルのフォルダーを記録 

            For i = 0 To 10
                If InStr(sita, Messages.nqf()) > 0 Then
                    SharedState.DxfDrive &= Microsoft.VisualBasic.Left(sita, InStr(sita, Messages.nqf()))
                    sita = Mid(sita, InStr(sita, Messages.nqf()) + 1)
                Else
                    Exit For
                End If

            Next
            ' Drops the final character, which is the trailing marker when that marker is one
            ' character long, so the next call opens the dialog directly in that folder.
            SharedState.DxfDrive = Microsoft.VisualBasic.Left(SharedState.DxfDrive, Len(SharedState.DxfDrive) - 1)

            GoTo q1002


        Else
            'メニューコントロール
            ファイルToolStripMenuItem.Enabled = True
            ' On cancel, unlike the success path, edit, view and print all reopen whatever their
            ' state before the dialog, and the routine ends here instead of at q1002.
            If SharedState.KOJIFOLDACount > 0 Then 読込履歴ToolStripMenuItem.Enabled = True
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            表示２ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True
            System.Windows.Forms.Application.DoEvents()

            'コントロールコントロール
            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            TabControl1.Enabled = True

            Exit Sub

        End If
' Shared exit for accepted and refused files. Edit, view and print were already set before the
' jump, so only the remaining menus and the controls are reopened, and the input panel is switched
' on whatever its earlier state.
q1002:
        'メニューコントロール
        ファイルToolStripMenuItem.Enabled = True
        If SharedState.KOJIFOLDACount > 0 Then 読込履歴ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True

        System.Windows.Forms.Application.DoEvents()
        'コントロールコントロール
        Panel入力状態.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip1.Enabled = True
        main_bord.Enabled = True
        TabControl1.Enabled = True

    End Sub

    Private Sub EmptyHandler()

    End Sub
End Class
End Namespace
