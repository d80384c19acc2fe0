' Keeps a list of up to 20 recently used names in SharedState.KOJIFOLDA (with the count in
' SharedState.KOJIFOLDACount), saves it to a file, and shows it as a sub-menu. LoadHistory fills
' the list from the file at SharedState.KihonFolder & Messages.npv(), and SaveHistory writes it
' back. AddToHistory moves SharedState.RirekiName to the front of the list. RefreshHistoryMenu
' only mirrors the shared list into the 20 menu items, so it has to run after any of the others
' change the list. LoadHistory and SaveHistory share the _fileNumber field.
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Rebuilds the sub-menu from the shared list. Every item is hidden first so that entries left
    ''' over from an earlier, longer list do not stay visible.
    ''' </summary>
    Private Sub RefreshHistoryMenu()

        読込履歴ToolStripMenuItem.Enabled = False
        readHistory01ToolStripMenuItem.Visible = False
        readHistory02ToolStripMenuItem.Visible = False
        readHistory03ToolStripMenuItem.Visible = False
        readHistory04ToolStripMenuItem.Visible = False
        readHistory05ToolStripMenuItem.Visible = False
        readHistory06ToolStripMenuItem.Visible = False
        readHistory07ToolStripMenuItem.Visible = False
        readHistory08ToolStripMenuItem.Visible = False
        readHistory09ToolStripMenuItem.Visible = False
        readHistory10ToolStripMenuItem.Visible = False
        readHistory11ToolStripMenuItem.Visible = False
        readHistory12ToolStripMenuItem.Visible = False
        readHistory13ToolStripMenuItem.Visible = False
        readHistory14ToolStripMenuItem.Visible = False
        readHistory15ToolStripMenuItem.Visible = False
        readHistory16ToolStripMenuItem.Visible = False
        readHistory17ToolStripMenuItem.Visible = False
        readHistory18ToolStripMenuItem.Visible = False
        readHistory19ToolStripMenuItem.Visible = False
        readHistory20ToolStripMenuItem.Visible = False
        clearReadHistoryToolStripMenuItem.Visible = False

        ' With an empty list the parent menu stays disabled and the clear item stays hidden. If
        ' the count were above 20, no branch matches for i of 20 or more, so only 20 items can
        ' appear.
        If SharedState.KOJIFOLDACount > 0 Then
            Dim i As Integer
            For i = 0 To SharedState.KOJIFOLDACount - 1
                If i = 0 Then
                    readHistory01ToolStripMenuItem.Visible = True
                    ' Only the displayed text is trimmed. The stored entry keeps any surrounding
                    ' spaces.
                    readHistory01ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(0))
                ElseIf i = 1 Then
                    readHistory02ToolStripMenuItem.Visible = True
                    readHistory02ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(1))
                ElseIf i = 2 Then
                    readHistory03ToolStripMenuItem.Visible = True
                    readHistory03ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(2))
                ElseIf i = 3 Then
                    readHistory04ToolStripMenuItem.Visible = True
                    readHistory04ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(3))
                ElseIf i = 4 Then
                    readHistory05ToolStripMenuItem.Visible = True
                    readHistory05ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(4))
                ElseIf i = 5 Then
                    readHistory06ToolStripMenuItem.Visible = True
                    readHistory06ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(5))
                ElseIf i = 6 Then
                    readHistory07ToolStripMenuItem.Visible = True
                    readHistory07ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(6))
                ElseIf i = 7 Then
                    readHistory08ToolStripMenuItem.Visible = True
                    readHistory08ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(7))
                ElseIf i = 8 Then
                    readHistory09ToolStripMenuItem.Visible = True
                    readHistory09ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(8))
                ElseIf i = 9 Then
                    readHistory10ToolStripMenuItem.Visible = True
                    readHistory10ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(9))
                ElseIf i = 10 Then
                    readHistory11ToolStripMenuItem.Visible = True
                    readHistory11ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(10))
                ElseIf i = 11 Then
                    readHistory12ToolStripMenuItem.Visible = True
                    readHistory12ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(11))
                ElseIf i = 12 Then
                    readHistory13ToolStripMenuItem.Visible = True
                    readHistory13ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(12))
                ElseIf i = 13 Then
                    readHistory14ToolStripMenuItem.Visible = True
                    readHistory14ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(13))
                ElseIf i = 14 Then
                    readHistory15ToolStripMenuItem.Visible = True
                    readHistory15ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(14))
                ElseIf i = 15 Then
                    readHistory16ToolStripMenuItem.Visible = True
                    readHistory16ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(15))
                ElseIf i = 16 Then
                    readHistory17ToolStripMenuItem.Visible = True
                    readHistory17ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(16))
                ElseIf i = 17 Then
                    readHistory18ToolStripMenuItem.Visible = True
                    readHistory18ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(17))
                ElseIf i = 18 Then
                    readHistory19ToolStripMenuItem.Visible = True
                    readHistory19ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(18))
                ElseIf i = 19 Then
                    readHistory20ToolStripMenuItem.Visible = True
                    readHistory20ToolStripMenuItem.Text = Trim(SharedState.KOJIFOLDA(19))
                End If
            Next
            clearReadHistoryToolStripMenuItem.Visible = True
            読込履歴ToolStripMenuItem.Enabled = True


        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the history file, empties the shared list and hides the
    ''' whole sub-menu.
    ''' </summary>
    Private Sub ClearHistoryClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearReadHistoryToolStripMenuItem.Click
        ' Answering No leaves both the file and the in-memory list untouched.
        If MessageBox.Show(Messages.nre(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then Exit Sub

        Dim i As Integer
        '↓削除するファイル名を作成する
        Dim fname As String = Dir$(SharedState.KihonFolder & Messages.npv(), FileAttribute.Normal)
        If fname <> "" Then
            ' The FozonHenkoChk2 flag chooses between File.Delete and Kill for removing the file.
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(SharedState.KihonFolder & Messages.npv()) '読み取り専用ファイルを削除する
            Else
                Kill(SharedState.KihonFolder & Messages.npv()) 'ファイルを削除する
            End If
        End If

        ' All 20 slots are blanked, not just the first KOJIFOLDACount, so no old entry can
        ' reappear later.
        For i = 0 To 19
            SharedState.KOJIFOLDA(i) = ""
        Next
        SharedState.KOJIFOLDACount = 0

        読込履歴ToolStripMenuItem.Enabled = False
        ' Leaves the menu in the same state RefreshHistoryMenu produces for an empty list.
        readHistory01ToolStripMenuItem.Visible = False
        readHistory02ToolStripMenuItem.Visible = False
        readHistory03ToolStripMenuItem.Visible = False
        readHistory04ToolStripMenuItem.Visible = False
        readHistory05ToolStripMenuItem.Visible = False
        readHistory06ToolStripMenuItem.Visible = False
        readHistory07ToolStripMenuItem.Visible = False
        readHistory08ToolStripMenuItem.Visible = False
        readHistory09ToolStripMenuItem.Visible = False
        readHistory10ToolStripMenuItem.Visible = False
        readHistory11ToolStripMenuItem.Visible = False
        readHistory12ToolStripMenuItem.Visible = False
        readHistory13ToolStripMenuItem.Visible = False
        readHistory14ToolStripMenuItem.Visible = False
        readHistory15ToolStripMenuItem.Visible = False
        readHistory16ToolStripMenuItem.Visible = False
        readHistory17ToolStripMenuItem.Visible = False
        readHistory18ToolStripMenuItem.Visible = False
        readHistory19ToolStripMenuItem.Visible = False
        readHistory20ToolStripMenuItem.Visible = False
        clearReadHistoryToolStripMenuItem.Visible = False

    End Sub

    ''' <summary>
    ''' Puts SharedState.RirekiName at slot 0, followed by the previous entries in their old order.
    ''' Any copy of that name and any blank entry are dropped, and the list is capped at 20 entries.
    ''' </summary>
    Private Sub AddToHistory()
        Dim idx As Integer
        Dim idx2 As Integer
        Dim as2 As String
        as2 = ""

        ' Scratch copy of the list. Slot 0 stays empty here and is filled from RirekiName at the
        ' end.
        Dim tmpFOLDA(19) As String

        For idx = 0 To 19
            tmpFOLDA(idx) = ""
        Next

        ' Copying starts at slot 1 because slot 0 is reserved for the current name.
        idx2 = 1 '最初からセーブファイル名は入っていたい
        For idx = 0 To SharedState.KOJIFOLDACount - 1

            ' Skipping entries equal to RirekiName keeps the name from appearing twice. Skipping
            ' blank entries closes any gaps.
            If SharedState.KOJIFOLDA(idx) = SharedState.RirekiName Or SharedState.KOJIFOLDA(idx) = "" Then
                GoTo m_next1
            End If

            tmpFOLDA(idx2) = SharedState.KOJIFOLDA(idx)
            idx2 = idx2 + 1
            ' Once 19 old entries have been copied, the list plus the new front entry is full. Any
            ' further old entries, the oldest ones, are dropped.
            If idx2 = 20 Then Exit For

m_next1:
        Next

        For idx = 0 To 19
            SharedState.KOJIFOLDA(idx) = ""
        Next
        ' idx2 counts the front slot too. For example, with [A, B, C] and RirekiName B, tmpFOLDA
        ' becomes [_, A, C] with idx2 = 3, so the list ends as [B, A, C] with a count of 3.
        SharedState.KOJIFOLDACount = idx2

        For idx = 1 To SharedState.KOJIFOLDACount - 1
            SharedState.KOJIFOLDA(idx) = tmpFOLDA(idx)
        Next


        ' Set last, so slot 0 always holds the current name even when the old list was empty
        ' (count 1).
        SharedState.KOJIFOLDA(0) = SharedState.RirekiName

    End Sub

    ''' <summary>
    ''' Replaces the shared list with the lines of the history file, one entry per line, in file
    ''' order.
    ''' </summary>
    Private Sub LoadHistory()
        Dim idx As Integer
        Dim gs1 As Integer
        Dim as2, FN3 As String
        as2 = ""
        FN3 = ""
        idx = 0
        gs1 = 0
        For idx = 0 To 19
            ' The list is cleared before reading, so a missing or short file never leaves stale
            ' entries behind.
            SharedState.KOJIFOLDA(idx) = ""
        Next
        SharedState.KOJIFOLDACount = 0
        as2 = SharedState.KihonFolder & Messages.npv()
        FN3 = Dir$(as2, FileAttribute.Normal)
        gs1 = 0
        If FN3 <> "" Then
            ' FreeFile picks an unused file number. It is stored in the field that SaveHistory
            ' also uses.
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, as2, OpenMode.Input)
            Do Until EOF(_fileNumber) = True
                SharedState.KOJIFOLDA(gs1) = LineInput(_fileNumber)
                gs1 = gs1 + 1
                ' At most 20 lines are read; any extra lines in the file are ignored.
                If gs1 = 20 Then Exit Do
            Loop
            FileClose(_fileNumber)
            ' Blank lines are loaded as blank entries and counted here. AddToHistory later drops
            ' them.
            SharedState.KOJIFOLDACount = gs1
        Else
            読込履歴ToolStripMenuItem.Enabled = False
            ' A missing file leaves the list empty and the parent menu disabled.
            Return
        End If

    End Sub

    ''' <summary>
    ''' Writes the first KOJIFOLDACount entries to the history file, one per line, in slot order.
    ''' LoadHistory reads them back in the same order, so the most recent name stays first.
    ''' </summary>
    Private Sub SaveHistory()
        Dim idx As Integer
        Dim gs1 As Integer
        Dim as2, FN3 As String
        as2 = ""
        FN3 = ""
        idx = 0
        gs1 = 0
        as2 = SharedState.KihonFolder & Messages.npv()
        FN3 = Dir$(as2, FileAttribute.Normal)
        ' An existing file is deleted first, using the same FozonHenkoChk2 choice between
        ' File.Delete and Kill as ClearHistoryClick.
        If FN3 <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(as2) '読み取り専用ファイルを削除する
            Else
                Kill(as2) 'ファイルを削除する
            End If
        End If
        _fileNumber = FreeFile()
        ' Output mode creates a new file. With a count of 0 the file is written empty rather than
        ' removed.
        FileOpen(_fileNumber, as2, OpenMode.Output)
        For idx = 0 To SharedState.KOJIFOLDACount - 1
            PrintLine(_fileNumber, SharedState.KOJIFOLDA(idx))
        Next
        FileClose(_fileNumber)
    End Sub

End Class
End Namespace
