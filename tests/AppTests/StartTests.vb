Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithItsSettingsFolder()
        Dim main = MainWindow()
        Assert.True(main.Visible)
        Assert.Same(main, App.Startup.MyServices.Forms.maincad)
        Assert.True(IO.Directory.Exists(IO.Path.Combine(Global.My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "サポートツール")))
    End Sub

End Class
