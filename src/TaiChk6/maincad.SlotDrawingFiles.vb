' Manages ten numbered slot files of CAD data under _basePath, and separately fills WallSpecCombo1
' from a text list file. The integer _fileIndex, 1 through 10, picks which Messages name (nta to
' ntj) is appended to _basePath, and all three slot routines share it. SaveCadData writes
' SharedState.CadData to that slot file, LoadCadData reads the file back into the same shared
' field, and DeleteStageFile removes it. _fileIndex must be set before any of them runs. The
' button handler switches between two list modes and reloads the combo's items from a file in
' SharedState.KihonFolder.
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Slot selector read by DeleteStageFile, LoadCadData and SaveCadData. Only 1 through 10 match
    ''' a branch, so 0, a negative value or anything above 10 touches no file and leaves
    ''' SharedState.CadData unchanged.
    ''' </summary>
    Private _fileIndex As Integer

    ''' <summary>
    ''' Removes the current slot's file if it exists, so a later LoadCadData for that slot finds
    ''' nothing and leaves SharedState.CadData as it was. SharedState.FozonHenkoChk2 only picks
    ''' which call deletes; both delete the same path.
    ''' </summary>
    Private Sub DeleteStageFile()
        If _fileIndex = 1 Then
            ' Dir$ yields an empty result when nothing matches, so deletion only runs on an
            ' existing file; the check keeps Kill from raising a file-not-found error.
            If Dir$(_basePath & Messages.nta, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    ' IO.File.Delete takes the path literally, while Kill goes through the Visual
                    ' Basic runtime, which also accepts wildcard characters in the name.
                    IO.File.Delete(_basePath & Messages.nta)
                Else
                    Kill(_basePath & Messages.nta)
                End If
            End If
        ElseIf _fileIndex = 2 Then
            If Dir$(_basePath & Messages.ntb, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntb)
                Else
                    Kill(_basePath & Messages.ntb)
                End If
            End If
        ElseIf _fileIndex = 3 Then
            If Dir$(_basePath & Messages.ntc, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntc)
                Else
                    Kill(_basePath & Messages.ntc)
                End If
            End If
        ElseIf _fileIndex = 4 Then
            If Dir$(_basePath & Messages.ntd, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntd)
                Else
                    Kill(_basePath & Messages.ntd)
                End If
            End If
        ElseIf _fileIndex = 5 Then
            If Dir$(_basePath & Messages.nte, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.nte)
                Else
                    Kill(_basePath & Messages.nte)
                End If
            End If
        ElseIf _fileIndex = 6 Then
            If Dir$(_basePath & Messages.ntf, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntf)
                Else
                    Kill(_basePath & Messages.ntf)
                End If
            End If
        ElseIf _fileIndex = 7 Then
            If Dir$(_basePath & Messages.ntg, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntg)
                Else
                    Kill(_basePath & Messages.ntg)
                End If
            End If
        ElseIf _fileIndex = 8 Then
            If Dir$(_basePath & Messages.nth, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.nth)
                Else
                    Kill(_basePath & Messages.nth)
                End If
            End If
        ElseIf _fileIndex = 9 Then
            If Dir$(_basePath & Messages.nti, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.nti)
                Else
                    Kill(_basePath & Messages.nti)
                End If
            End If
        ElseIf _fileIndex = 10 Then
            If Dir$(_basePath & Messages.ntj, FileAttribute.Normal) <> "" Then
                If SharedState.FozonHenkoChk2 = True Then
                    IO.File.Delete(_basePath & Messages.ntj)
                Else
                    Kill(_basePath & Messages.ntj)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the current slot's file back into SharedState.CadData, the inverse of SaveCadData. A
    ''' missing file is skipped silently, so the caller cannot tell from SharedState.CadData alone
    ''' whether anything was loaded.
    ''' </summary>
    Private Sub LoadCadData()


        If _fileIndex = 1 Then
            If Dir$(_basePath & Messages.nta, FileAttribute.Normal) <> "" Then
                ' FreeFile hands out an unused Visual Basic file number. Storing it in _fileNumber
                ' lets the Finally block close exactly this handle.
                _fileNumber = FreeFile()

                ' Binary mode with read-only access takes the bytes as FilePut laid them down in
                ' SaveCadData, so the type and layout of SharedState.CadData must match what was
                ' written.
                FileOpen(_fileNumber, _basePath & Messages.nta, OpenMode.Binary, OpenAccess.Read)
                Try
                    ' A record number of -1 reads from the current position, which right after
                    ' opening is the start of the file.
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    ' FileClose takes a ParamArray of file numbers, and the one-element array
                    ' passes just this slot's number. Because this sits in Finally, the handle is
                    ' released even when FileGet throws on a short or mismatched file.
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 2 Then
            If Dir$(_basePath & Messages.ntb, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntb, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 3 Then
            If Dir$(_basePath & Messages.ntc, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntc, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 4 Then
            If Dir$(_basePath & Messages.ntd, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntd, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 5 Then
            If Dir$(_basePath & Messages.nte, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.nte, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 6 Then
            If Dir$(_basePath & Messages.ntf, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntf, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 7 Then
            If Dir$(_basePath & Messages.ntg, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntg, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 8 Then
            If Dir$(_basePath & Messages.nth, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.nth, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 9 Then
            If Dir$(_basePath & Messages.nti, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.nti, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        ElseIf _fileIndex = 10 Then
            If Dir$(_basePath & Messages.ntj, FileAttribute.Normal) <> "" Then
                _fileNumber = FreeFile()

                FileOpen(_fileNumber, _basePath & Messages.ntj, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(_fileNumber, SharedState.CadData, -1)
                Finally
                    Dim iax As Integer() = New Integer(0) {}
                    iax(0) = _fileNumber
                    FileClose(iax)
                End Try

            End If
        End If


    End Sub
    ''' <summary>
    ''' Writes SharedState.CadData to the current slot's file, replacing whatever that slot held
    ''' before, in the format LoadCadData reads back.
    ''' </summary>
    Private Sub SaveCadData()
        Dim iax As Integer()
        If _fileIndex = 1 Then
            ' Binary mode opens an existing file without truncating it, so writing a shorter value
            ' over an older, longer file would leave stale trailing bytes. Deleting first makes
            ' the file hold only this write. IO.File.Delete is used here whatever
            ' SharedState.FozonHenkoChk2 says.
            If Dir$(_basePath & Messages.nta, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.nta)
            End If
            _fileNumber = FreeFile()
            ' With the old file gone, opening with write access creates the file anew.
            FileOpen(_fileNumber, _basePath & Messages.nta, OpenMode.Binary, OpenAccess.Write)
            ' With no record number, FilePut writes at the current position, which is the start of
            ' the new file, matching where LoadCadData's FileGet begins.
            FilePut(_fileNumber, SharedState.CadData)

            ' Same single-number close as in LoadCadData. This branch builds its own local array,
            ' while the later branches reuse the iax declared at the top of the method.
            Dim aa As Integer() = New Integer(0) {}
            aa(0) = _fileNumber
            FileClose(aa)

        ElseIf _fileIndex = 2 Then
            If Dir$(_basePath & Messages.ntb, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntb)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntb, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 3 Then
            If Dir$(_basePath & Messages.ntc, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntc)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntc, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 4 Then
            If Dir$(_basePath & Messages.ntd, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntd)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntd, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 5 Then
            If Dir$(_basePath & Messages.nte, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.nte)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.nte, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 6 Then
            If Dir$(_basePath & Messages.ntf, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntf)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntf, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 7 Then
            If Dir$(_basePath & Messages.ntg, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntg)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntg, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 8 Then
            If Dir$(_basePath & Messages.nth, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.nth)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.nth, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 9 Then
            If Dir$(_basePath & Messages.nti, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.nti)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.nti, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)

        ElseIf _fileIndex = 10 Then
            If Dir$(_basePath & Messages.ntj, FileAttribute.Normal) <> "" Then
                IO.File.Delete(_basePath & Messages.ntj)
            End If
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & Messages.ntj, OpenMode.Binary, OpenAccess.Write)
            FilePut(_fileNumber, SharedState.CadData)
            iax = New Integer(0) {}
            iax(0) = _fileNumber
            FileClose(iax)
        End If

    End Sub

    ''' <summary>
    ''' Each click flips the button between two modes, shown by the texts Messages.nsl and
    ''' Messages.nsm, and updates its tooltip. It then refills WallSpecCombo1 from a list file
    ''' chosen by the new mode together with SharedState.TaiShindanKOHO and SharedState.TaiShindan.
    ''' </summary>
    Private Sub OnSettingButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button壁仕設新12.Click
        Dim KomokuFName As String = ""
        ' Clearing first means a missing list file leaves the combo empty rather than still
        ' showing the previous mode's entries.
        WallSpecCombo1.Items.Clear()
        WallSpecCombo1.Text = ""

        ' Any text other than Messages.nsl, including nsm, falls to the Else branch, which sets
        ' the text back to nsl, so the button alternates between exactly these two states.
        If Button壁仕設新12.Text = Messages.nsl Then
            Button壁仕設新12.Text = Messages.nsm
            ToolTip1.SetToolTip(Button壁仕設新12, Messages.nsn)

            ' When TaiShindanKOHO is 3, the name is nso if TaiShindan is 1 and nsp otherwise. For
            ' any other TaiShindanKOHO it is nsq or nsr. For example, TaiShindanKOHO 2 with
            ' TaiShindan 1 picks nsq in this mode and nsx in the other.
            If SharedState.TaiShindanKOHO = 3 Then
                If SharedState.TaiShindan = 1 Then
                    KomokuFName = Messages.nso
                Else
                    KomokuFName = Messages.nsp
                End If
            Else
                If SharedState.TaiShindan = 1 Then
                    KomokuFName = Messages.nsq
                Else
                    KomokuFName = Messages.nsr
                End If
            End If

            ' On a missing file, the warning shows the file name wrapped between nss and nst, and
            ' the combo stays empty.
            If Dir$(SharedState.KihonFolder & KomokuFName, FileAttribute.Normal) = "" Then
                MessageBox.Show(Messages.nss & KomokuFName & Messages.nst, Messages.kyh, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                _fileNumber = FreeFile()
                ' Input mode reads the file as text. Each LineInput result becomes one combo item,
                ' so a blank line adds an empty entry and an empty file adds none.
                FileOpen(_fileNumber, SharedState.KihonFolder & KomokuFName, OpenMode.Input)
                Do Until EOF(_fileNumber)
                    WallSpecCombo1.Items.Add(LineInput(_fileNumber))
                Loop
                Dim iaw As Integer() = New Integer(0) {}
                iaw(0) = _fileNumber
                FileClose(iaw)
                ' The confirmation appears only after every line has been added and the file
                ' closed.
                MessageBox.Show(Messages.nsu, Messages.nsv, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            Button壁仕設新12.Text = Messages.nsl
            ToolTip1.SetToolTip(Button壁仕設新12, Messages.nsw)

            ' When TaiShindanKOHO is 3, both modes read the same file, nso or nsp, so toggling
            ' changes only the button text, tooltip and closing message. For other values this
            ' mode reads nsx or nsy instead of nsq or nsr.
            If SharedState.TaiShindanKOHO = 3 Then
                If SharedState.TaiShindan = 1 Then
                    KomokuFName = Messages.nso
                Else
                    KomokuFName = Messages.nsp
                End If
            Else
                If SharedState.TaiShindan = 1 Then
                    KomokuFName = Messages.nsx
                Else
                    KomokuFName = Messages.nsy
                End If
            End If

            ' Same existence check and warning as the other mode, applied to this mode's file
            ' name.
            If Dir$(SharedState.KihonFolder & KomokuFName, FileAttribute.Normal) = "" Then
                MessageBox.Show(Messages.nss & KomokuFName & Messages.nst, Messages.kyh, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                _fileNumber = FreeFile()
                FileOpen(_fileNumber, SharedState.KihonFolder & KomokuFName, OpenMode.Input)
                Do Until EOF(_fileNumber)
                    WallSpecCombo1.Items.Add(LineInput(_fileNumber))
                Loop
                Dim iax As Integer() = New Integer(0) {}
                iax(0) = _fileNumber
                FileClose(iax)
                ' The closing message differs by mode: nsz here and nsu in the other, both under
                ' the nsv caption.
                MessageBox.Show(Messages.nsz, Messages.nsv, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

End Class
End Namespace
