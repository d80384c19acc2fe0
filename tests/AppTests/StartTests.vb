''' <summary>
''' Checks the main window once open: it is visible and is the same instance as the default maincad
''' form, the settings folder under My Documents exists, and the menu, toolbar and palette controls
''' sit where the designer places them.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithItsSettingsFolder()
        Dim main = MainWindow()
        Assert.True(main.Visible)
        Assert.Same(main, Global.My.MyProject.Forms.maincad)
        Assert.True(IO.Directory.Exists(IO.Path.Combine(Global.My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "サポートツール")))
    End Sub

    <Fact>
    Public Sub MainWindowHasMenuToolbarAndPalettesInPlace()
        Dim main = MainWindow()
        Assert.Same(main.MenuStrip1, main.MainMenuStrip)
        Assert.Equal(DockStyle.Top, main.MenuStrip1.Dock)
        ' The menu's bottom edge must not pass the toolbar's top, so the two strips don't overlap.
        Assert.True(main.MenuStrip1.Bounds.Bottom <= main.ToolStrip1.Top)
        Assert.Contains(main.ファイルToolStripMenuItem, main.MenuStrip1.Items.Cast(Of ToolStripItem))
        Assert.Contains(main.表示ToolStripMenuItem, main.MenuStrip1.Items.Cast(Of ToolStripItem))
        Assert.Contains(main.開くToolStripMenuItem, main.ファイルToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem))
        Assert.Same(main.ZoomInButton1, main.ToolStrip1.Items("ZoomInButton1"))
        Assert.Equal(8, CInt(main.ZoomInButton1.Tag))
        Assert.Equal(16, CInt(main.ToolStrip１階.Tag))
        Assert.Same(main.GroupBox1, main.RadioButton壁入力.Parent)
        Assert.True(main.TabControl1.TabPages.Contains(main.TabPage1))
    End Sub

End Class
