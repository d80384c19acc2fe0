' Jobs 2, 3, 4 and 25: new building, open, save and undo, through the main window's own handlers.
Public Class FileTests

    Private Shared ReadOnly Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' Runs a private handler of the main window with the given event arguments.
    Private Shared Sub Run(handler As String, sender As Object, e As EventArgs)
        Dim m = MainWindow()
        m.GetType().GetMethod(handler, Hidden Or BindingFlags.Public).Invoke(m, {sender, e})
        Application.DoEvents()
    End Sub

    ' Clicks a menu item or toolbar button as the user does.
    Private Shared Sub Click(item As ToolStripItem)
        item.PerformClick()
        Application.DoEvents()
    End Sub


    Private Shared Function TempFile(name As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "filetests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, name)
    End Function

    ' Puts one line of the given type on the plan and a ground note on the 概要 tab, as drawing would.
    Private Shared Sub DrawSomething(m As TaiChk6.maincad, type As Integer, x As Integer, note As String)
        SharedState.LineCount += 1
        Dim n = SharedState.LineCount
        For j = 0 To 79
            SharedState.CadData(n, j) = 0
        Next
        SharedState.CadData(n, 0) = type
        SharedState.CadData(n, 1) = x
        SharedState.CadData(n, 2) = 0
        SharedState.CadData(n, 3) = x + 910
        SharedState.CadData(n, 4) = 1820
        SharedState.CadData(n, 6) = 1
        SharedState.CadData(n, 7) = 7
        SharedState.CadData(n, 8) = 1
        SharedState.CadData(n, 10) = 8
        m.Text地盤注意事項.Text = note
        SharedState.HozonCHK = True
    End Sub

    ' A new building with one floor line and 偏心１５, saved with the 保存 toolbar button to a new file.
    Private Shared Function SaveDrawing(m As TaiChk6.maincad) As String
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        DrawSomething(m, 5, 1365, "soil note " & Environment.TickCount)
        m.Radio偏心１５.Checked = True
        Dim path = TempFile("house.ltc")
        AnswerFileDialog(m.SaveFileDialog1, path)
        Click(m.ToolStrip保存)
        Return path
    End Function

    Private Shared Function Lines() As String
        Dim s As New Text.StringBuilder
        For i = 1 To SharedState.LineCount
            For j = 0 To 15
                s.Append(CStr(SharedState.CadData(i, j))).Append(","c)
            Next
            s.AppendLine()
        Next
        Return s.ToString()
    End Function

    ' The drawn elements: type and end points of every line still on the plan.
    Private Shared Function Plan() As String
        Dim s As New Text.StringBuilder
        For i = 1 To SharedState.LineCount
            If Val(SharedState.CadData(i, 0)) <> 0 Then
                Dim row = i
                s.AppendLine(String.Join(",", Enumerable.Range(0, 5).Select(Function(j) CStr(SharedState.CadData(row, j)))))
            End If
        Next
        Return s.ToString()
    End Function

    ' 新規作成 clears the plan and the 概要 tab of the building drawn before.
    <Fact>
    Public Sub NewBuildingEmptiesThePlan()
        Dim m = MainWindow()
        DrawSomething(m, 5, 455, "before new")
        Click(m.新規作成ToolStripMenuItem)
        Assert.Equal(0, SharedState.LineCount)
        Assert.Equal("", m.Text地盤注意事項.Text)
        Assert.Equal("", SharedState.FileName)
        Assert.False(SharedState.HozonCHK)
    End Sub

    ' Answering No to the unsaved-changes question keeps the drawing.
    <Fact>
    Public Sub NewBuildingRefusedKeepsUnsavedDrawing()
        Dim m = MainWindow()
        DrawSomething(m, 5, 455, "kept")
        Dim before = Lines()
        Answer = DialogResult.No
        Try
            Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Finally
            Answer = DialogResult.Cancel
        End Try
        Assert.Equal(before, Lines())
        Assert.Equal("kept", m.Text地盤注意事項.Text)
    End Sub

    ' Saves with the 保存 toolbar button, opens a new building, then opens the file with the 開く
    ' toolbar button: the plan and the 概要 tab come back as they were saved.
    <Fact>
    Public Sub SavedBuildingOpensAsSaved()
        Dim m = MainWindow()
        Dim path = SaveDrawing(m)
        Assert.True(IO.File.Exists(path))
        Assert.True(IO.File.Exists(IO.Path.ChangeExtension(path, ".zaj")))
        Dim savedLines = Lines()
        Dim savedNote = m.Text地盤注意事項.Text

        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Assert.NotEqual(savedLines, Lines())
        AnswerFileDialog(m.OpenFileDialog1, path)
        Click(m.ToolStrip開く)

        Assert.Equal(savedLines, Lines())
        Assert.Equal(savedNote, m.Text地盤注意事項.Text)
        ' The storey-height boxes show the default heights the opened file is given.
        Assert.Equal(3.0, Val(m.StoryHeightFirstFloorTextBox.Text))
        Assert.True(m.Radio偏心１５.Checked)
        Assert.Equal("house.ltc", SharedState.FileName)
        Assert.Equal(path, SharedState.KOJIFOLDA(0))
    End Sub

    ' 名前を付けて保存 writes the building under the new name and puts it on top of the history.
    <Fact>
    Public Sub SaveAsWritesTheChosenFile()
        Dim m = MainWindow()
        Dim first = SaveDrawing(m)
        Dim copy = TempFile("copy.ltc")
        AnswerFileDialog(m.SaveFileDialog1, copy)
        Click(m.名前を付けて保存ToolStripMenuItem)
        Assert.Equal(IO.File.ReadAllBytes(first), IO.File.ReadAllBytes(copy))
        Assert.Equal(copy, SharedState.KOJIFOLDA(0))
        Assert.Equal(first, SharedState.KOJIFOLDA(1))
    End Sub

    ' After opening a building, 名前を付けて保存 twice in a row writes both files (the first one
    ' cuts the file name at its extension, so the second finds none to cut).
    <Fact>
    Public Sub SaveAsTwiceAfterOpeningWritesBothFiles()
        Dim m = MainWindow()
        Dim path = SaveDrawing(m)
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        AnswerFileDialog(m.OpenFileDialog1, path)
        Click(m.ToolStrip開く)
        For Each copyName As String In {"one.ltc", "two.ltc"}
            Dim copy = TempFile(copyName)
            AnswerFileDialog(m.SaveFileDialog1, copy)
            Click(m.名前を付けて保存ToolStripMenuItem)
            Assert.True(IO.File.Exists(copy))
        Next
    End Sub

    ' The first entry of the 読込履歴 list opens the last saved building.
    <Fact>
    Public Sub HistoryEntryOpensTheBuilding()
        Dim m = MainWindow()
        Dim path = SaveDrawing(m)
        Dim saved = Lines()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Run("HandleRecentFileClick", m.readHistory01ToolStripMenuItem, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.Equal(saved, Lines())
        Assert.Equal("house.ltc", SharedState.FileName)
        Assert.Equal(IO.Path.GetDirectoryName(path), SharedState.DATADRIVE)
    End Sub

    ' A history entry whose file is gone is dropped from the list instead of opened.
    <Fact>
    Public Sub MissingHistoryEntryIsDropped()
        Dim m = MainWindow()
        Dim path = SaveDrawing(m)
        IO.File.Delete(path)
        Run("HandleRecentFileClick", m.readHistory01ToolStripMenuItem, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.DoesNotContain(path, SharedState.KOJIFOLDA)
    End Sub

    ' A history entry of another kind is refused, and the window's menus, toolbar and tabs are
    ' given back.
    <Fact>
    Public Sub HistoryEntryOfOtherKindIsRefusedAndTheWindowFreed()
        Dim m = MainWindow()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Dim other = TempFile("notes.txt")
        IO.File.WriteAllText(other, "x")
        SharedState.KOJIFOLDA(0) = other
        Dim count = Messages.Count
        Run("HandleRecentFileClick", m.readHistory01ToolStripMenuItem, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.True(Messages.Count > count)
        Assert.True(m.ファイルToolStripMenuItem.Enabled And m.ToolStrip1.Enabled And m.TabControl1.Enabled And m.main_bord.Enabled)
    End Sub

    ' A building file dropped on the drag-and-drop panel is opened and the panel closes.
    <Fact>
    Public Sub DroppedFileOpensTheBuilding()
        Dim m = MainWindow()
        Dim path = SaveDrawing(m)
        Dim saved = Lines()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Run("OnOpenRequested", m.ToolStripヘルプ, EventArgs.Empty)
        Assert.True(m.Panelドラッグドロップ.Visible)
        Run("OnFileDropped", m.Panelドラッグドロップ, Dropped(path))
        Assert.Equal(saved, Lines())
        Assert.False(m.Panelドラッグドロップ.Visible)
        Assert.Equal(path, SharedState.KOJIFOLDA(0))
    End Sub

    ' A dropped file of another kind is refused and nothing is loaded.
    <Fact>
    Public Sub DroppedFileOfOtherKindIsRefused()
        Dim m = MainWindow()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        DrawSomething(m, 5, 455, "kept")
        Dim before = Lines()
        Dim other = TempFile("notes.txt")
        IO.File.WriteAllText(other, "x")
        Dim count = Messages.Count
        Run("OnFileDropped", m.Panelドラッグドロップ, Dropped(other))
        Assert.Equal(before, Lines())
        Assert.Equal(StructuralCalc.Messages.UnsupportedFileMessage(), Messages(count))
    End Sub

    ' A building that already has a lock, this computer's own (both Yes answers) or another
    ' computer's (Yes), opened by dropping it, from the 読込履歴 list or with 開く, releases the lock
    ' this computer took on the building opened before.
    <Fact>
    Public Sub OpenedFileLockedAlreadyReleasesThePreviousLock()
        Dim m = MainWindow()
        Dim opens As New Dictionary(Of String, Action(Of String)) From {
            {"drop", Sub(path) Run("OnFileDropped", m.Panelドラッグドロップ, Dropped(path))},
            {"history", Sub(path) Run("HandleRecentFileClick", m.readHistory02ToolStripMenuItem, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))},
            {"open", Sub(path)
                         AnswerFileDialog(m.OpenFileDialog1, path)
                         Click(m.ToolStrip開く)
                     End Sub}}
        For Each open In opens
            For Each owner In {SharedState.Hostname, "other-pc"}
                Dim first = SaveDrawing(m)
                Dim second = SaveDrawing(m)
                Run("OnFileDropped", m.Panelドラッグドロップ, Dropped(first))
                Dim firstLock = IO.Path.ChangeExtension(first, StructuralCalc.Messages.LockFileExtension())
                Dim secondLock = IO.Path.ChangeExtension(second, StructuralCalc.Messages.LockFileExtension())
                Assert.True(IO.File.Exists(firstLock))
                Assert.Equal(second, SharedState.KOJIFOLDA(1))
                IO.File.WriteAllLines(secondLock, {owner, "date", "time"})
                Answer = DialogResult.Yes
                Try
                    open.Value.Invoke(second)
                Finally
                    Answer = DialogResult.Cancel
                End Try
                Assert.Equal(second, SharedState.KOJIFOLDA(0))
                Assert.False(IO.File.Exists(firstLock), open.Key & " " & owner)
                Assert.True(IO.File.Exists(secondLock))
            Next
        Next
    End Sub

    ' 保存 under a name whose lock this computer already holds releases the lock this computer
    ' took on the building saved before.
    <Fact>
    Public Sub SavedOverOwnLockReleasesThePreviousLock()
        Dim m = MainWindow()
        Dim first = SaveDrawing(m)
        Dim firstLock = IO.Path.ChangeExtension(first, StructuralCalc.Messages.LockFileExtension())
        Assert.True(IO.File.Exists(firstLock))
        Dim other = TempFile("other.ltc")
        Dim otherLock = IO.Path.ChangeExtension(other, StructuralCalc.Messages.LockFileExtension())
        IO.File.WriteAllLines(otherLock, {SharedState.Hostname, "date", "time"})
        AnswerFileDialog(m.SaveFileDialog1, other)
        Click(m.ToolStrip保存)
        Assert.True(IO.File.Exists(other))
        Assert.False(IO.File.Exists(firstLock))
        Assert.True(IO.File.Exists(otherLock))
    End Sub

    ' A special floor multiplier of 1.15 saved with the building comes back as 1.15 when the file
    ' is opened (it came back as 1.14).
    <Fact>
    Public Sub SavedFloorMultiplierOpensAsSaved()
        Dim m = MainWindow()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Try
            m.Radio精密診断.Checked = True
            m.Text床倍率1.Text = "1.15"
            m.Check偏心充足計算.Checked = Not m.Check偏心充足計算.Checked
            m.Check偏心充足計算.Checked = Not m.Check偏心充足計算.Checked
            Dim path = TempFile("house.ltc")
            AnswerFileDialog(m.SaveFileDialog1, path)
            Click(m.ToolStrip保存)
            Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
            AnswerFileDialog(m.OpenFileDialog1, path)
            Click(m.ToolStrip開く)
            Assert.Equal(path, SharedState.KOJIFOLDA(0))
            Assert.Equal(1.15, Val(SharedState.TokuYukaSiyo(0, 1)))
            Assert.Equal("1.15", m.Text床倍率1.Text)
        Finally
            m.Text床倍率1.Text = ""
            m.Radio一般診断.Checked = True
            Application.DoEvents()
        End Try
    End Sub

    ' The edit, view and print menus as they stand.
    Private Shared Function MenuStates(m As TaiChk6.maincad) As Boolean()
        Return {m.編集ToolStripMenuItem.Enabled, m.表示ToolStripMenuItem.Enabled, m.印刷ToolStripMenuItem.Enabled}
    End Function

    ' A file of another kind chosen with 開く is refused, and 開く cancelled opens nothing: each time
    ' the page shown keeps its edit, view and print menus, and after the refusal its input panel
    ' (they stayed off, or on over the 概要 page).
    <Fact>
    Public Sub RefusedOrCancelledOpenKeepsThePageMenus()
        Dim m = MainWindow()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Dim other = TempFile("notes.txt")
        IO.File.WriteAllText(other, "x")
        For Each page In {m.ToolStrip概要, m.ToolStrip１階}
            Run("UpdateFormForMode", page, EventArgs.Empty)
            Dim before = MenuStates(m)
            Dim count = Messages.Count
            AnswerFileDialog(m.OpenFileDialog1, other)
            Click(m.ToolStrip開く)
            Assert.True(Messages.Count > count, page.Name)
            Assert.Equal(before, MenuStates(m))
            Assert.True(m.Panel入力状態.Enabled And m.ToolStrip1.Enabled And m.TabControl1.Enabled, page.Name)
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   Dim f = CType(GetType(FileDialog).GetField("form", Hidden).GetValue(m.OpenFileDialog1), Form)
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   t.Stop()
                                   CType(GetType(FileDialog).GetField("cancelButton", Hidden).GetValue(m.OpenFileDialog1), Button).PerformClick()
                               End Sub
            t.Start()
            Click(m.ToolStrip開く)
            Assert.Equal(before, MenuStates(m))
        Next
    End Sub

    Private Shared Function Dropped(path As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    ' 戻る (menu) and Esc each take back the last line drawn, and switch undo off when nothing is left.
    <Fact>
    Public Sub UndoTakesBackTheLastLines()
        Dim m = MainWindow()
        Run("NewFileClick", m.ToolStrip新規作成, EventArgs.Empty)
        Run("UpdateFormForMode", m.ToolStrip１階, EventArgs.Empty)
        Dim empty = Plan()
        SharedState.WorkStyle = 0
        SharedState.WorkLineCount = SharedState.LineCount
        DrawSomething(m, 1, 0, "")
        Dim one = Plan()
        DrawSomething(m, 1, 910, "")
        m.ToolStrip戻る.Enabled = True
        m.戻るToolStripMenuItem.Enabled = True

        Click(m.戻るToolStripMenuItem)
        Assert.Equal(one, Plan())
        Assert.True(m.ToolStrip戻る.Enabled)

        Run("HandleKeyDown", m.main_bord, New KeyEventArgs(Keys.Escape))
        Assert.Equal(empty, Plan())
        Assert.False(m.ToolStrip戻る.Enabled)
        Assert.False(m.戻るToolStripMenuItem.Enabled)
    End Sub

    ' Esc does nothing while undo is off.
    <Fact>
    Public Sub EscWithUndoOffKeepsTheDrawing()
        Dim m = MainWindow()
        SharedState.WorkStyle = 0
        DrawSomething(m, 1, 0, "")
        m.ToolStrip戻る.Enabled = False
        Dim before = Plan()
        Run("HandleKeyDown", m.main_bord, New KeyEventArgs(Keys.Escape))
        Assert.Equal(before, Plan())
    End Sub

End Class
