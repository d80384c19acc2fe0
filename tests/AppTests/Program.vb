' Starts the program's main window once for all tests, as App.exe does: the default instance
' My.Forms.maincad, shown so that its Load runs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Program

    Private _main As TaiChk6.maincad

    Public Function MainWindow() As TaiChk6.maincad
        If _main Is Nothing Then
            _main = My.MyProject.Forms.maincad
            _main.Show()
            Application.DoEvents()
        End If
        Return _main
    End Function

End Module
