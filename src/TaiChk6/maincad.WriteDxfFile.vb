Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Inherits System.Windows.Forms.Form

    ' ExportDxf: the current floor to the chosen file, or each floor to that name with its floor number added.
    Private Sub ExportDxfClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dxfExportCurrentFloorToolStripMenuItem.Click, dxfExportAllFloorsToolStripMenuItem.Click
        ' Kaisu is saved here and written back after the all-floors loop, so the floor that was
        ' current before the export is current again afterward. The single-floor path returns
        ' before the loop and never changes Kaisu at all.
        Dim floor As Integer = SharedState.Kaisu
        Dim path As String
        ' The filter is set on every click, before the dialog opens, so both menu items offer the
        ' same file type.
        SaveFileDialog1.Filter = Messages.ofn()
        ' Path.ChangeExtension swaps the extension of the last chosen name for .dxf, or appends
        ' .dxf when the name has none, so the dialog reopens with the earlier name in the right
        ' form. Example: plan.txt becomes plan.dxf.
        SaveFileDialog1.FileName = System.IO.Path.ChangeExtension(SaveFileDialog1.FileName, ".dxf")
        ' Cancelling or closing the dialog leaves without writing anything and without touching
        ' Kaisu or the stored file name.
        If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Both menu items share this handler, so sender tells them apart. The current-floor item
        ' writes one file at the name the dialog returned, because WriteDxfFile reads its target
        ' from SaveFileDialog1.FileName.
        If sender Is dxfExportCurrentFloorToolStripMenuItem Then
            WriteDxfFile()
            Exit Sub
        End If
        ' The chosen name is kept here because each pass below overwrites SaveFileDialog1.FileName
        ' with a numbered name. It is put back after the loop.
        path = SaveFileDialog1.FileName
        ' Floors run from 1 to Kaidate + 1 inclusive, so Kaidate = 2 writes three files. If
        ' Kaidate + 1 is below 1, the loop body never runs and no file is written, although the
        ' dialog was accepted.
        For k As Integer = 1 To SharedState.Kaidate + 1
            ' Kaisu is set to the loop floor before each write. It keeps the last floor's value
            ' until the restore after the loop.
            SharedState.Kaisu = k
            ' ChangeExtension with Nothing strips the extension together with its period. The
            ' floor number is then appended and the extension of the chosen name is added back.
            ' Example: plan.dxf on floor 2 gives plan2.dxf in the same folder. The number is
            ' joined by & with no padding, so floor 10 gives plan10.dxf, which sorts before
            ' plan2.dxf by name.
            SaveFileDialog1.FileName = System.IO.Path.ChangeExtension(path, Nothing) & k & System.IO.Path.GetExtension(path)
            ' Each call writes to the numbered name just placed in the dialog, not to the name the
            ' user picked.
            WriteDxfFile()
        Next
        ' Restoring both values means a later export starts from the unnumbered name and from the
        ' floor that was current before, rather than from the last floor written.
        SharedState.Kaisu = floor
        SaveFileDialog1.FileName = path
    End Sub

    ''' <summary>
    ''' Writes the current floor (fCd) to SaveFileDialog1.FileName as a drawing file. Rows 1 to
    ''' LineCount of CadData are read, using column 0 as the type, column 8 as the floor, and
    ''' columns 1 to 4 as the two end points. TaiShindanKOHO selects the drawing mode, and 3 changes
    ''' how double lines are closed.
    ''' </summary>
    Private Sub WriteDxfFile()
        ' sKEN ends up holding the chosen path. sKEN2 holds either the Templates folder alone or
        ' the full work path inside it, and the move step at the end tells the two routes apart by
        ' comparing FILENAME with sKEN2.
        Dim sKEN As String
        Dim sKEN2 As String
        Dim FILENAME As String
        Dim I As Integer, J As Integer
        ' FCHK is the seed flag for the extents scan: it is 0 until the first matching row and 1
        ' after it.
        Dim FCHK As Integer
        ' sAns starts as the whole chosen path. After the split loop it holds only the text after
        ' the last separator consumed, which becomes the bare name of the work file.
        Dim sAns As Object
        ' SU1, SU2, AA, BB and PK4 are typed Object, so the arithmetic on them is resolved at run
        ' time from the values they hold. AA and BB are reused: they are end-point differences for
        ' the type 4 and 74 diagonals, and a direction for the type 201 diamonds.
        Dim SU1 As Object
        Dim SU2 As Object
        Dim AA As Object
        Dim BB As Object
        Dim PK4 As Object

        ' JTCHK and JTCHK2 are read only when fCd is 1, where they choose which wall sheets are
        ' written.
        Dim JTCHK As Boolean
        Dim JTCHK2 As Boolean


        sKEN = ""
        sKEN2 = ""
        FILENAME = ""
        ' Both flags start False, so when no KabeYoso row from 0 to 39 has a positive column 6, no
        ' wall sheet is written even for floor 1.
        JTCHK = False
        JTCHK2 = False

        ' With no rows there is nothing to export. The method returns before the cursor changes
        ' and before any file is touched.
        If SharedState.LineCount = 0 Then Exit Sub
        ' The wait cursor is restored only at the very end of the method.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' JTCHK is set when any of KabeYoso rows 0 to 19 has a positive column 6. It later decides
        ' whether WriteWallSpecPage1 runs.
        For I = 0 To 19
            ' Only column 6 of each row is read. A value of exactly 0, or any negative value, does
            ' not count. Exit For stops at the first positive row, since one is enough to set the
            ' flag.
            If SharedState.KabeYoso(I, 6) > 0 Then
                JTCHK = True
                Exit For
            End If
        Next

        ' The same test over rows 20 to 39 sets JTCHK2, which decides whether WriteWallSpecPage2 runs.
        For I = 20 To 39
            ' Rows 20 to 39 are tested separately, so either wall sheet can be written without the
            ' other.
            If SharedState.KabeYoso(I, 6) > 0 Then
                JTCHK2 = True
                Exit For
            End If
        Next


        ' Cells (2001 by 80) and RowCount are reset on every call, so nothing from an earlier
        ' export carries over.
        For I = 0 To 2000
            For J = 0 To 79
                ' The clear makes 2001 × 80 = 160,080 assignments on each call. In the all-floors
                ' export it therefore runs once per floor file.
                Cells(I, J) = 0
            Next J
        Next I
        RowCount = 0
        FCHK = 0


        ' Extents come only from type 2 and 5 rows on the current floor. Rows of other types are
        ' not included in the minimum and maximum. FCHK = 0 means no row has been seen yet, so the
        ' first match seeds both ends and later matches can only widen them. If no row matches,
        ' DxfWidthX and DxfWidthY keep the values they held before this call, and the shift below
        ' is applied to those.
        For J = 1 To SharedState.LineCount
            ' The parentheses matter here. And binds tighter than Or in Visual Basic, so without
            ' them type 5 rows from every floor would widen the extents. Neither operator
            ' short-circuits, so every comparison runs for every row. This is the same test as the
            ' first branch of the entity pass, so every type 2 and 5 row written there lies inside
            ' these extents.
            If SharedState.CadData(J, 8) = fCd And (SharedState.CadData(J, 0) = 2 Or SharedState.CadData(J, 0) = 5) Then
                If FCHK = 0 Then
                    ' The two ends are ordered before they seed the range, so index 0 gets the
                    ' smaller X and index 1 the larger. Example: a row with X ends 5000 and 1000
                    ' seeds DxfWidthX(0) = 1000 and DxfWidthX(1) = 5000. Equal ends take the first
                    ' path and seed both indexes with the same value.
                    If SharedState.CadData(J, 1) <= SharedState.CadData(J, 3) Then
                        SharedState.DxfWidthX(0) = SharedState.CadData(J, 1)
                        SharedState.DxfWidthX(1) = SharedState.CadData(J, 3)
                    Else
                        SharedState.DxfWidthX(0) = SharedState.CadData(J, 3)
                        SharedState.DxfWidthX(1) = SharedState.CadData(J, 1)
                    End If
                    ' Y is ordered separately from X, so a segment that runs left and downward
                    ' still seeds a valid low and high on each axis.
                    If SharedState.CadData(J, 2) <= SharedState.CadData(J, 4) Then
                        SharedState.DxfWidthY(0) = SharedState.CadData(J, 2)
                        SharedState.DxfWidthY(1) = SharedState.CadData(J, 4)
                    Else
                        SharedState.DxfWidthY(0) = SharedState.CadData(J, 4)
                        SharedState.DxfWidthY(1) = SharedState.CadData(J, 2)
                    End If
                    ' FCHK stays 1 for the rest of the scan. Because it is a local reset to 0
                    ' above, each call starts unseeded, even when the all-floors loop calls it
                    ' many times.
                    FCHK = 1
                Else
                    ' Each later row is ordered the same way. Its low end can then only lower
                    ' index 0, and its high end can only raise index 1. Example: extents X 1000 to
                    ' 5000 and a new row from 6000 to 3000 give 1000 to 6000.
                    If SharedState.CadData(J, 1) <= SharedState.CadData(J, 3) Then
                        If SharedState.DxfWidthX(0) > SharedState.CadData(J, 1) Then SharedState.DxfWidthX(0) = SharedState.CadData(J, 1)
                        If SharedState.DxfWidthX(1) < SharedState.CadData(J, 3) Then SharedState.DxfWidthX(1) = SharedState.CadData(J, 3)
                    Else
                        If SharedState.DxfWidthX(0) > SharedState.CadData(J, 3) Then SharedState.DxfWidthX(0) = SharedState.CadData(J, 3)
                        If SharedState.DxfWidthX(1) < SharedState.CadData(J, 1) Then SharedState.DxfWidthX(1) = SharedState.CadData(J, 1)
                    End If
                    ' Example for Y: extents 0 to 4000 and a row with Y ends 4500 and -200 give
                    ' -200 to 4500.
                    If SharedState.CadData(J, 2) <= SharedState.CadData(J, 4) Then
                        If SharedState.DxfWidthY(0) > SharedState.CadData(J, 2) Then SharedState.DxfWidthY(0) = SharedState.CadData(J, 2)
                        If SharedState.DxfWidthY(1) < SharedState.CadData(J, 4) Then SharedState.DxfWidthY(1) = SharedState.CadData(J, 4)
                    Else
                        If SharedState.DxfWidthY(0) > SharedState.CadData(J, 4) Then SharedState.DxfWidthY(0) = SharedState.CadData(J, 4)
                        If SharedState.DxfWidthY(1) < SharedState.CadData(J, 2) Then SharedState.DxfWidthY(1) = SharedState.CadData(J, 2)
                    End If
                End If
            End If

        Next

        ' After these two pairs of lines, DxfWidthX(0) and DxfWidthY(0) are the drawing origin,
        ' 2000 below the smallest coordinate. Index 1 holds the span from that origin to the
        ' largest coordinate. Example: X from 1000 to 9000 gives an origin of -1000 and a span of
        ' 10000. Index 0 must be shifted before index 1 is computed, because index 1 uses the
        ' shifted value.
        SharedState.DxfWidthX(0) = SharedState.DxfWidthX(0) - 2000
        SharedState.DxfWidthX(1) = SharedState.DxfWidthX(1) - SharedState.DxfWidthX(0)
        ' Y follows the same two steps as X. Example: Y from 500 to 6500 gives an origin of -1500
        ' and a span of 8000.
        SharedState.DxfWidthY(0) = SharedState.DxfWidthY(0) - 2000
        SharedState.DxfWidthY(1) = SharedState.DxfWidthY(1) - SharedState.DxfWidthY(0)

        ' sKEN keeps the full chosen path. It is the final location of the file in both cases.
        sKEN = SaveFileDialog1.FileName
        ' DxfDrive is a shared field, so it is emptied first. Without this, parts from an earlier
        ' export, such as the previous floor in the all-floors loop, would be prefixed to this
        ' path.
        SharedState.DxfDrive = ""
        ' sAns loses one leading part on each pass of the loop below.
        sAns = SaveFileDialog1.FileName
        ' Splits the chosen path at each Messages.nqf. DxfDrive gathers every part up to and
        ' including each separator, and sAns keeps the text after the last one. At most 11
        ' separators are consumed; any further ones stay in sAns.
        For I = 0 To 10
            ' InStr returns 0 when the separator is absent, which ends the split early. A path
            ' with fewer than 11 separators stops here.
            If InStr(sAns, Messages.nqf) <= 0 Then
                Exit For
            End If
            ' Taking Left up to the InStr position keeps the separator itself, so DxfDrive is
            ' built as folder parts, each followed by a separator. Example: a path of two folder
            ' parts and a file name leaves DxfDrive holding both parts with a separator after
            ' each, and sAns holding the file name alone.
            SharedState.DxfDrive = SharedState.DxfDrive & Strings.Left(sAns, InStr(sAns, Messages.nqf))
            ' Mid from one past the separator drops it, and everything before it, from sAns. InStr
            ' is called again here and gives the same position as in the line above, since sAns
            ' has not changed in between.
            sAns = Mid(sAns, InStr(sAns, Messages.nqf) + 1)
        Next
        ' Drops the trailing separator from DxfDrive. This assumes the chosen path holds at least
        ' one Messages.nqf, so that the length passed here is at least 0.
        SharedState.DxfDrive = Strings.Left(SharedState.DxfDrive, Len(SharedState.DxfDrive) - 1)

        ' This first value is only the folder path. It is tested with Directory.Exists below, and
        ' it stays in sKEN2 unchanged when the Templates route is not taken.
        sKEN2 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Templates)
        ' The file is built in the user's Templates folder under the bare name left in sAns when
        ' that folder exists and FozonHenkoChk is False. It is then moved to the chosen path at
        ' the end. Otherwise it is written straight to the chosen path. Both sides of And are
        ' always evaluated.
        If System.IO.Directory.Exists(sKEN2) And SharedState.FozonHenkoChk = False Then
            ' The work path is the Templates folder, a separator and the bare file name, so the
            ' file built there has the same name as the final one. sKEN2 is overwritten with this
            ' full path, and the move step at the end depends on FILENAME being equal to it.
            sKEN2 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Templates) & Messages.nqf & sAns
            FILENAME = sKEN2
        Else
            FILENAME = sKEN
        End If

        ' Any file already at the write location is deleted before it is opened for output.
        If Dir(FILENAME) <> "" Then
            System.IO.File.Delete(FILENAME)
        End If

        ' FreeFile gives an unused file number. It is kept in the field _fileNumber rather than in
        ' a local.
        _fileNumber = FreeFile()
        ' OpenMode.Output creates the file and writes from its start. Every PrintLine below goes
        ' to this number until FileClose. WriteDoubleBraceTrianglesVertical writes through the
        ' same _fileNumber field and reads _rowIndex, so it can only produce output while this
        ' file is open and a row is selected.
        FileOpen(_fileNumber, FILENAME, OpenMode.Output)
        ' The fixed header and table section, written one line per call. The file is positional:
        ' each value line must follow the line before it, so lines here cannot be reordered,
        ' dropped or added singly. Messages.hrm and Messages.hrp are calls; the other members are
        ' written as they stand.
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.ode)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.odg)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odi)
        PrintLine(_fileNumber, Messages.obz)
        PrintLine(_fileNumber, Messages.odj)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odk)
        PrintLine(_fileNumber, Messages.hrm())
        PrintLine(_fileNumber, Messages.П)
        PrintLine(_fileNumber, Messages.lgs)
        PrintLine(_fileNumber, Messages.П)
        PrintLine(_fileNumber, Messages.lnc)
        PrintLine(_fileNumber, Messages.П)
        PrintLine(_fileNumber, Messages.hrp())
        PrintLine(_fileNumber, Messages.odl)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, Messages.odm)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, Messages.odm)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odn)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, Messages.odo)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, Messages.qjq)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, Messages.odm)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, Messages.odm)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odq)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, Messages.odo)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, Messages.qjq)
        PrintLine(_fileNumber, Messages.odh)
        PrintLine(_fileNumber, Messages.odr)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.ods)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odt)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.ode)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.odu)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odv)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.oda)
        ' From here, five groups share one opening shape: Messages.ocj, odw and odf, one member
        ' that differs per group, then odx, ody and odz, another member that differs, and then
        ' oeb, oec and oed. What follows varies between groups, and in the later groups
        ' Messages.oeg lines alternate with other members. A new group has to copy the whole shape
        ' rather than single lines.
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.ody)
        PrintLine(_fileNumber, Messages.odz)
        PrintLine(_fileNumber, Messages.oea)
        PrintLine(_fileNumber, Messages.oeb)
        PrintLine(_fileNumber, Messages.oec)
        PrintLine(_fileNumber, Messages.oed)
        PrintLine(_fileNumber, Messages.odm)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.idb)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.ocz)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.ody)
        PrintLine(_fileNumber, Messages.odz)
        PrintLine(_fileNumber, Messages.oee)
        PrintLine(_fileNumber, Messages.oeb)
        PrintLine(_fileNumber, Messages.oec)
        PrintLine(_fileNumber, Messages.oed)
        PrintLine(_fileNumber, Messages.oda)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.oef)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oeh)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oei)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oej)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.ody)
        PrintLine(_fileNumber, Messages.odz)
        PrintLine(_fileNumber, Messages.oek)
        PrintLine(_fileNumber, Messages.oeb)
        PrintLine(_fileNumber, Messages.oec)
        PrintLine(_fileNumber, Messages.oed)
        PrintLine(_fileNumber, Messages.oda)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.oel)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oem)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oeo)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.ody)
        PrintLine(_fileNumber, Messages.odz)
        PrintLine(_fileNumber, Messages.oep)
        PrintLine(_fileNumber, Messages.oeb)
        PrintLine(_fileNumber, Messages.oec)
        PrintLine(_fileNumber, Messages.oed)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.hwk)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oeq)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oem)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odw)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oer)
        PrintLine(_fileNumber, Messages.odx)
        PrintLine(_fileNumber, Messages.ody)
        PrintLine(_fileNumber, Messages.odz)
        PrintLine(_fileNumber, Messages.oes)
        PrintLine(_fileNumber, Messages.oeb)
        PrintLine(_fileNumber, Messages.oec)
        PrintLine(_fileNumber, Messages.oed)
        PrintLine(_fileNumber, Messages.oet)
        PrintLine(_fileNumber, Messages.obx)
        PrintLine(_fileNumber, Messages.hwk)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oeu)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oem)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oem)
        PrintLine(_fileNumber, Messages.oeg)
        PrintLine(_fileNumber, Messages.oen)
        ' The header ends with Messages.ocj. Every entity written by the pass below follows
        ' directly after it, and the three closing lines before FileClose finish the file.
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.oev)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odt)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.ode)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oew)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.odt)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.ode)
        PrintLine(_fileNumber, Messages.odf)
        PrintLine(_fileNumber, Messages.oex)
        PrintLine(_fileNumber, Messages.ocj)

        ' Entity pass. Each row from 1 to LineCount is tested against the branches in order, and
        ' only the first match writes. Types 2 and 5 give one line each, 4 a double line with
        ' optional end squares, 74 a double line, 6 a square, and 200 and 201 small marks. Rows of
        ' any other type write nothing.
        For J = 1 To SharedState.LineCount
            ' _rowIndex is a field copy of J, set before any routine in this iteration is called.
            _rowIndex = J
            ' Each branch tests fCd and the type together, so a row from another floor falls
            ' through every ElseIf and writes nothing. Only one branch can run per row, because
            ' each tests a different type value.
            If SharedState.CadData(J, 8) = fCd And (SharedState.CadData(J, 0) = 2 Or SharedState.CadData(J, 0) = 5) Then
                ' A line entity is written as a fixed run: Messages.ocb and occ, one member that
                ' differs by row type, ocd, three property members, then obv, first X, obw, first
                ' Y, och, second X, oci, second Y, and ocj to close. The blocks below all keep
                ' this run. A value printed out of place would be read as the wrong field.
                PrintLine(_fileNumber, Messages.ocb)
                PrintLine(_fileNumber, Messages.occ)
                ' Type 2 and type 5 rows are drawn the same way, with Messages.hnq and the
                ' properties oeo and oet. They differ only in which type value selects them.
                PrintLine(_fileNumber, Messages.hnq)
                PrintLine(_fileNumber, Messages.ocd)
                PrintLine(_fileNumber, Messages.oeo)
                PrintLine(_fileNumber, Messages.ocf)
                PrintLine(_fileNumber, Messages.oet)
                PrintLine(_fileNumber, Messages.obv)
                ' Every coordinate written from here on subtracts DxfWidthX(0) or DxfWidthY(0).
                ' The smallest extent coordinate on each axis therefore lands at 2000.
                PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                PrintLine(_fileNumber, Messages.och)
                PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0))
                PrintLine(_fileNumber, Messages.oci)
                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0))
                PrintLine(_fileNumber, Messages.ocj)
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 8 Then
                ' Type 8 rows write a single-position entity. It opens with Messages.ocy instead
                ' of ocb and carries one X and one Y, followed by Messages.obx and oey, rather
                ' than two end points.
                PrintLine(_fileNumber, Messages.ocy)
                PrintLine(_fileNumber, Messages.occ)
                PrintLine(_fileNumber, Messages.hrd)
                PrintLine(_fileNumber, Messages.ocd)
                PrintLine(_fileNumber, Messages.oce)
                PrintLine(_fileNumber, Messages.ocf)
                PrintLine(_fileNumber, Messages.ocg)
                PrintLine(_fileNumber, Messages.obv)
                ' The single position gets the same origin shift as the line entities, and columns
                ' 3 and 4 are not read for this type.
                PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                PrintLine(_fileNumber, Messages.obw)
                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                PrintLine(_fileNumber, Messages.obx)
                PrintLine(_fileNumber, Messages.oey)
                PrintLine(_fileNumber, Messages.ocj)
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 4 Then
                ' Mode 3 draws no end squares. The outline is closed by end caps further down
                ' instead.
                If SharedState.TaiShindanKOHO = 3 Then
                    GoTo 870
                End If

                ' RecordCurrentPair takes no arguments, and FirstValue, SecondValue and IsFinished
                ' are fields, so the pair is set and the flag is cleared right before each call.
                ' Clearing IsFinished first means a True left by an earlier row or end cannot draw
                ' a square here.
                FirstValue = SharedState.CadData(J, 1)
                SecondValue = SharedState.CadData(J, 2)
                IsFinished = False
                ' The first square is drawn only when RecordCurrentPair sets IsFinished. Otherwise
                ' the jump to 860 goes straight to the second end, which gets the same test.
                RecordCurrentPair()
                If Not IsFinished Then GoTo 860
                ' Draws a square of side DxfHasiraHaba centred on the first end. I = 1 is the top
                ' edge, 2 the bottom, 3 the left and 4 the right. Example: with DxfHasiraHaba =
                ' 120 and the end at (1000, 500) after the origin shift, the square spans X 940 to
                ' 1060 and Y 440 to 560.
                For I = 1 To 4

                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    ' Square edges always use Messages.hno with oce, ocf and oda, whatever column
                    ' 20 holds. Only the side lines drawn further down follow column 20.
                    PrintLine(_fileNumber, Messages.hno)
                    PrintLine(_fileNumber, Messages.ocd)
                    PrintLine(_fileNumber, Messages.oce)
                    PrintLine(_fileNumber, Messages.ocf)
                    PrintLine(_fileNumber, Messages.oda)
                    PrintLine(_fileNumber, Messages.obv)

                    ' Each coordinate defaults to one side of the point, and a single edge flips
                    ' it. Start X is on the plus side only for I = 4, start Y is on the minus side
                    ' only for I = 2, end X is on the minus side only for I = 3, and end Y is on
                    ' the plus side only for I = 1. Tracing I = 3 gives a line from (X - half, Y +
                    ' half) to (X - half, Y - half), which is the left edge.
                    If I = 4 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    If I = 2 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.och)
                    If I = 3 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.oci)
                    If I = 1 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.ocj)
                Next
860:
                FirstValue = SharedState.CadData(J, 3)
                SecondValue = SharedState.CadData(J, 4)
                IsFinished = False
                ' Same test for the second end (columns 3 and 4). A False result skips its square
                ' but not the side lines.
                RecordCurrentPair()
                If Not IsFinished Then GoTo 870
                ' The second square repeats the first edge for edge, with columns 3 and 4 in place
                ' of 1 and 2. A change to the shape of one square has to be made in both.
                For I = 1 To 4

                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    PrintLine(_fileNumber, Messages.hno)
                    PrintLine(_fileNumber, Messages.ocd)
                    PrintLine(_fileNumber, Messages.oce)
                    PrintLine(_fileNumber, Messages.ocf)
                    PrintLine(_fileNumber, Messages.oda)
                    PrintLine(_fileNumber, Messages.obv)

                    If I = 4 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.obw)
                    If I = 2 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.och)
                    If I = 3 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.oci)
                    If I = 1 Then
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                    Else
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                    End If
                    PrintLine(_fileNumber, Messages.ocj)
                Next
870:
                ' Vertical segment: two lines at X minus and X plus half the width, with I = 1 on
                ' the left and I = 2 on the right.
                If SharedState.CadData(J, 1) = SharedState.CadData(J, 3) Then

                    ' The equal-X test comes first, so a row whose two ends coincide is handled
                    ' here as vertical. That is why the diagonal branch never sees a zero-length
                    ' segment.
                    For I = 1 To 2
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        ' Side lines use Messages.hno, the same member as the end squares. Only
                        ' the three property members after ocd follow column 20.
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        ' Column 20 picks which of two property sets each line is written with.
                        ' The same choice is repeated for every line of this row, including the
                        ' end caps.
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' Outside mode 3, each side line is pulled in by half the width at both
                        ' ends, so it stops at the edge of the end square instead of running
                        ' through it. Example: ends at Y 0 and 3640 with DxfHasiraHaba = 120 give
                        ' a line from 60 to 3580. When the segment runs the other way the signs
                        ' swap, so the line still shrinks toward its middle.
                        If SharedState.TaiShindanKOHO < 3 Then
                            ' Both ends of a side line take the same X offset, so I = 1 and I = 2
                            ' are parallel lines DxfHasiraHaba apart. Example: X = 4000 after the
                            ' shift and DxfHasiraHaba = 120 put them at 3940 and 4060.
                            If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)

                            PrintLine(_fileNumber, Messages.obw)

                            ' The comparison is strict. When the Y ends are equal, which can only
                            ' happen here for a zero-length row, the Else paths are taken and each
                            ' side line runs from Y - half to Y + half through the point.
                            If SharedState.CadData(J, 2) < SharedState.CadData(J, 4) Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            Else
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            End If

                            PrintLine(_fileNumber, Messages.och)

                            If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)

                            PrintLine(_fileNumber, Messages.oci)

                            If SharedState.CadData(J, 2) < SharedState.CadData(J, 4) Then

                                ' Example for a segment running downward: Y ends 3640 and 0 with
                                ' DxfHasiraHaba = 120 take the Else paths and give a line from
                                ' 3580 to 60.
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            Else
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                        Else

                            ' In mode 3 the side lines run the full length between the two ends,
                            ' with no trimming.
                            If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)

                            PrintLine(_fileNumber, Messages.obw)

                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))

                            PrintLine(_fileNumber, Messages.och)

                            If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)

                            PrintLine(_fileNumber, Messages.oci)

                            PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0))

                        End If
                        ' Each side line is closed inside the loop, so both I = 1 and I = 2
                        ' produce a complete entity.
                        PrintLine(_fileNumber, Messages.ocj)
                    Next

                    ' Mode 3 closes the outline with a horizontal cap across each end, running
                    ' from X minus half the width to X plus half the width.
                    If SharedState.TaiShindanKOHO = 3 Then
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' The first cap lies across the column 1 and 2 end at its Y. It joins the
                        ' starting ends of the two untrimmed side lines drawn above.
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.ocj)

                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' The second cap does the same across the column 3 and 4 end, joining the
                        ' far ends of both side lines.
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.ocj)

                    Else
                        ' Outside mode 3, these two routines run once per segment, after its
                        ' lines. The horizontal and diagonal cases call the same pair.
                        ProcessCadRow()
                        WriteWallRatioLabel()

                    End If

                ElseIf SharedState.CadData(J, 2) = SharedState.CadData(J, 4) Then

                    ' This branch is reached only when the X ends differ, since equal X was caught
                    ' above. The strict X comparisons below therefore never see equal values.
                    For I = 1 To 2
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' Outside mode 3, the X ends are pulled in by half the width, the same
                        ' trimming as the vertical case turned on its side. Example: X ends 0 and
                        ' 5000 with DxfHasiraHaba = 120 give a line from 60 to 4940. With the ends
                        ' swapped, the signs swap and the line runs from 4940 to 60.
                        If SharedState.TaiShindanKOHO < 3 Then
                            If SharedState.CadData(J, 1) < SharedState.CadData(J, 3) Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                            Else
                                PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            End If
                            PrintLine(_fileNumber, Messages.obw)
                            ' I = 1 is the line half the width above the centre line and I = 2 the
                            ' one below. Both ends of each line get the same Y offset.
                            If I = 1 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                            If I = 2 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            End If

                            PrintLine(_fileNumber, Messages.och)

                            If SharedState.CadData(J, 1) < SharedState.CadData(J, 3) Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                            Else
                                PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                            PrintLine(_fileNumber, Messages.oci)
                            If I = 1 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                            If I = 2 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            End If
                        Else

                            ' In mode 3 the X ends are left untrimmed, and only the Y offset
                            ' differs between the two lines.
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.obw)
                            If I = 1 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                            If I = 2 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            End If

                            PrintLine(_fileNumber, Messages.och)

                            PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            If I = 1 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                            End If
                            If I = 2 Then
                                PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                            End If
                        End If

                        PrintLine(_fileNumber, Messages.ocj)

                    Next

                    ' Mode 3 closes the outline with a vertical cap across each end.
                    If SharedState.TaiShindanKOHO = 3 Then
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' Each cap runs across one end at that end's X, from Y + half to Y - half,
                        ' and joins the untrimmed ends of the two side lines.
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.ocj)

                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' The second cap repeats the first at the column 3 and 4 end.
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.ocj)

                    Else
                        ' These two calls come before WriteCadRecord, which runs after the shape
                        ' branches, so the row's lines are already written when each call is made.
                        ProcessCadRow()
                        WriteWallRatioLabel()
                    End If

                Else
                    ' Only segments that are neither vertical nor horizontal reach here.
                    AA = (SharedState.CadData(J, 1) - SharedState.CadData(J, 3))
                    BB = (SharedState.CadData(J, 2) - SharedState.CadData(J, 4))
                    ' PK4 scales (BB, -AA) to a vector of length DxfHasiraHaba / 2 at right angles
                    ' to the segment, so the two lines below sit half the width either side of the
                    ' centre line. Example: AA = 3000 and BB = 4000 give a length of 5000; with
                    ' DxfHasiraHaba = 100, PK4 = 0.01 and the offset is (40, -30), which is 50
                    ' long. The square root is never zero here, because this branch is reached
                    ' only when both the X ends and the Y ends differ.
                    PK4 = SharedState.DxfHasiraHaba / (2 * Math.Sqrt(AA ^ 2 + BB ^ 2))

                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    PrintLine(_fileNumber, Messages.hno)
                    PrintLine(_fileNumber, Messages.ocd)
                    If SharedState.CadData(J, 20) = 0 Then
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.oda)
                    Else
                        PrintLine(_fileNumber, Messages.ocz)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.qjp)
                    End If
                    PrintLine(_fileNumber, Messages.obv)
                    ' First side line. Both ends are shifted by (+BB*PK4, -AA*PK4), and neither
                    ' end is trimmed, unlike the vertical and horizontal cases.
                    PrintLine(_fileNumber, SharedState.CadData(J, 1) + (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, SharedState.CadData(J, 2) - (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.och)
                    PrintLine(_fileNumber, SharedState.CadData(J, 3) + (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.oci)
                    PrintLine(_fileNumber, SharedState.CadData(J, 4) - (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.ocj)

                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    PrintLine(_fileNumber, Messages.hno)
                    PrintLine(_fileNumber, Messages.ocd)
                    If SharedState.CadData(J, 20) = 0 Then
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.oda)
                    Else
                        PrintLine(_fileNumber, Messages.ocz)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.qjp)
                    End If
                    PrintLine(_fileNumber, Messages.obv)
                    ' The second side line uses the opposite offset, mirroring the first across
                    ' the centre line.
                    PrintLine(_fileNumber, SharedState.CadData(J, 1) - (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, SharedState.CadData(J, 2) + (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.och)
                    PrintLine(_fileNumber, SharedState.CadData(J, 3) - (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.oci)
                    PrintLine(_fileNumber, SharedState.CadData(J, 4) + (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.ocj)

                    ' In mode 3 no end squares were drawn. The two caps below join the two side
                    ' lines at each end, giving a closed outline.
                    If SharedState.TaiShindanKOHO = 3 Then
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' The first cap runs from the start of the first side line to the start of
                        ' the second, across the column 1 and 2 end. Example: with the offset (40,
                        ' -30), it runs from (X + 40, Y - 30) to (X - 40, Y + 30).
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) + (BB * PK4) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) - (AA * PK4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 1) - (BB * PK4) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 2) + (AA * PK4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.ocj)

                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hno)
                        PrintLine(_fileNumber, Messages.ocd)
                        If SharedState.CadData(J, 20) = 0 Then
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.oda)
                        Else
                            PrintLine(_fileNumber, Messages.ocz)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                        End If
                        PrintLine(_fileNumber, Messages.obv)
                        ' The second cap joins the far ends of both side lines across the column 3
                        ' and 4 end, using the same two offsets.
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) + (BB * PK4) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.obw)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) - (AA * PK4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.och)
                        PrintLine(_fileNumber, SharedState.CadData(J, 3) - (BB * PK4) - SharedState.DxfWidthX(0))
                        PrintLine(_fileNumber, Messages.oci)
                        PrintLine(_fileNumber, SharedState.CadData(J, 4) + (AA * PK4) - SharedState.DxfWidthY(0))
                        PrintLine(_fileNumber, Messages.ocj)
                    Else
                        ProcessCadRow()
                        WriteWallRatioLabel()
                    End If
                End If
                ' Runs for every type 4 row on this floor, whichever shape branch was taken and in
                ' every mode. This includes mode 3, where the squares were skipped.
                WriteCadRecord()
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 74 Then

                ' Drawn only in mode 2. In other modes the jump to 1090 leaves the branch with
                ' nothing written for this row.
                If SharedState.TaiShindanKOHO <> 2 Then GoTo 1090
                ' The same half-width trimming as the type 4 vertical case, but always with one
                ' fixed property set, and never with end caps or squares.
                If SharedState.CadData(J, 1) = SharedState.CadData(J, 3) Then '±中心線に平行
                    ' I = 1 is the line at X minus half the width and I = 2 the one at X plus
                    ' half. Example: Y ends 0 and 2000 with DxfHasiraHaba = 100 give two lines
                    ' from 50 to 1950.
                    For I = 1 To 2
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hqu)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.ocz)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.ocw)
                        PrintLine(_fileNumber, Messages.obv)
                        If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.obw)
                        ' Equal X ends reach this branch before any Y test, so a zero-length type
                        ' 74 row takes the Else paths. It is drawn as two short lines beside the
                        ' point, each DxfHasiraHaba long.
                        If SharedState.CadData(J, 2) < SharedState.CadData(J, 4) Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.och)
                        If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.oci)
                        If SharedState.CadData(J, 2) < SharedState.CadData(J, 4) Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.ocj)
                    Next

                ElseIf SharedState.CadData(J, 2) = SharedState.CadData(J, 4) Then '±中心線に平行
                    ' This branch is reached only with differing X ends, so the strict X
                    ' comparisons always pick a direction. Example: X ends 2000 and 800 with
                    ' DxfHasiraHaba = 100 give lines from 1950 to 850.
                    For I = 1 To 2
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.hqu)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.ocz)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.ocw)
                        PrintLine(_fileNumber, Messages.obv)
                        If SharedState.CadData(J, 1) < SharedState.CadData(J, 3) Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.och)
                        If SharedState.CadData(J, 1) < SharedState.CadData(J, 3) Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 3) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.oci)
                        If I = 1 Then PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        If I = 2 Then PrintLine(_fileNumber, SharedState.CadData(J, 4) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                Else
                    ' The same perpendicular offset as the type 4 diagonal case, with no trimming
                    ' and no caps. The square root is non-zero because both the X ends and the Y
                    ' ends differ here. Example: AA = -600 and BB = 800 with DxfHasiraHaba = 100
                    ' give PK4 = 0.05 and an offset of (40, 30).
                    AA = (SharedState.CadData(J, 1) - SharedState.CadData(J, 3))
                    BB = (SharedState.CadData(J, 2) - SharedState.CadData(J, 4))
                    PK4 = SharedState.DxfHasiraHaba / (2 * Math.Sqrt(AA ^ 2 + BB ^ 2))
                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    PrintLine(_fileNumber, Messages.hqu)
                    PrintLine(_fileNumber, Messages.ocd)
                    PrintLine(_fileNumber, Messages.ocz)
                    PrintLine(_fileNumber, Messages.ocf)
                    PrintLine(_fileNumber, Messages.ocw)
                    PrintLine(_fileNumber, Messages.obv)
                    ' With the example offset of (40, 30), the first line starts at (X + 40, Y +
                    ' 30) and the second at (X - 40, Y - 30), both measured from the shifted
                    ' point. The far ends take the same offsets.
                    PrintLine(_fileNumber, SharedState.CadData(J, 1) + (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, SharedState.CadData(J, 2) - (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.och)
                    PrintLine(_fileNumber, SharedState.CadData(J, 3) + (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.oci)
                    PrintLine(_fileNumber, SharedState.CadData(J, 4) - (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.ocj)

                    PrintLine(_fileNumber, Messages.ocb)
                    PrintLine(_fileNumber, Messages.occ)
                    PrintLine(_fileNumber, Messages.hqu)
                    PrintLine(_fileNumber, Messages.ocd)
                    PrintLine(_fileNumber, Messages.ocz)
                    PrintLine(_fileNumber, Messages.ocf)
                    PrintLine(_fileNumber, Messages.ocw)
                    PrintLine(_fileNumber, Messages.obv)
                    PrintLine(_fileNumber, SharedState.CadData(J, 1) - (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw)
                    PrintLine(_fileNumber, SharedState.CadData(J, 2) + (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.och)
                    PrintLine(_fileNumber, SharedState.CadData(J, 3) - (BB * PK4) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.oci)
                    PrintLine(_fileNumber, SharedState.CadData(J, 4) + (AA * PK4) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.ocj)
                End If

1090:
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 6 Then
                ' Type 6 rows use only columns 1 and 2. The pair is passed to RecordCurrentPair
                ' the same way as the type 4 ends, with IsFinished cleared first.
                FirstValue = SharedState.CadData(J, 1)
                SecondValue = SharedState.CadData(J, 2)
                IsFinished = False
                RecordCurrentPair()
                ' A square at the single point, drawn only when RecordCurrentPair sets IsFinished.
                ' It uses the same edge order as the type 4 squares and is drawn in every mode.
                If IsFinished Then
                    ' A type 6 row whose IsFinished stays False writes nothing at all. There is no
                    ' other drawing for it.
                    For I = 1 To 4
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        ' These square edges use Messages.ª with oce, ocf and ocg. This is a
                        ' different set from the type 4 squares, which use hno and oda.
                        PrintLine(_fileNumber, Messages.ª)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.ocg)
                        PrintLine(_fileNumber, Messages.obv)

                        ' The four Ifs flip the same coordinates on the same edges as the type 4
                        ' squares, so I = 1 to 4 again give the top, bottom, left and right edges.
                        If I = 4 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.obw)
                        If I = 2 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.och)
                        If I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.oci)
                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.DxfHasiraHaba / 2)
                        Else
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.DxfHasiraHaba / 2)
                        End If
                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                End If
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 200 Then
                ' Drawn only when DanperUMUchk is True. Otherwise the jump to 1320 leaves the
                ' branch with nothing written.
                If SharedState.DanperUMUchk = False Then GoTo 1320
                ' Column 10 sets both the side and the property set. Values 0 to 3 use one set and
                ' 4 to 7 the other, and n and n + 4 give the same shape. 0 and 4 put the mark on
                ' the +Y side of the point, 1 and 5 on +X, 2 and 6 on -Y, and 3 and 7 on -X. Any
                ' other value draws nothing.
                If SharedState.CadData(J, 10) = 0 Or SharedState.CadData(J, 10) = 4 Then
                    ' Three lines form a triangle. I = 1 is a base 2 * Yhaba long at distance
                    ' Ykiten + YHeight from the point, and I = 2 and 3 join its ends to the apex
                    ' at distance Ykiten. Example: Ykiten = 100, YHeight = 300 and Yhaba = 150
                    ' give an apex 100 above the point and a base from X - 150 to X + 150 at 400
                    ' above it.
                    For I = 1 To 3
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)

                        ' Each mark has two property sets. One uses Messages.lgs with oce, ocf and
                        ' ocg, and the other uses ixk with oce, ocf and qjp. The choice is made
                        ' again for each line, but it comes out the same for all three lines of
                        ' one mark. Messages.obv is written on both paths, so it stays directly
                        ' before the first X.
                        If SharedState.CadData(J, 10) = 0 Then
                            PrintLine(_fileNumber, Messages.lgs)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.ocg)
                            PrintLine(_fileNumber, Messages.obv)
                        Else
                            PrintLine(_fileNumber, Messages.ixk)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                            PrintLine(_fileNumber, Messages.obv)
                        End If

                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten + SharedState.YHeight)
                        ElseIf I = 2 Then
                            ' Both side lines start at a base end and finish at the apex on the
                            ' point's X, so the mark is symmetric about that X.
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten)
                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Ykiten)
                        End If

                        PrintLine(_fileNumber, Messages.ocj)
                    Next

                ElseIf SharedState.CadData(J, 10) = 1 Or SharedState.CadData(J, 10) = 5 Then
                    ' For 1 and 5, the mark points along +X. The apex sits at X + Ykiten on the
                    ' point's Y, and the base runs across Y at X + Ykiten + YHeight. Example:
                    ' Ykiten = 100, YHeight = 300 and Yhaba = 150 give an apex at X + 100 and a
                    ' base at X + 400, from Y - 150 to Y + 150.
                    For I = 1 To 3
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        If SharedState.CadData(J, 10) = 1 Then
                            PrintLine(_fileNumber, Messages.lgs)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.ocg)
                            PrintLine(_fileNumber, Messages.obv)
                        Else
                            PrintLine(_fileNumber, Messages.ixk)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                            PrintLine(_fileNumber, Messages.obv)
                        End If

                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Yhaba)
                        ElseIf I = 2 Then
                            ' Here the side lines run from the apex out to the base ends, the
                            ' reverse of the 0 and 4 case. The shapes match; only the direction of
                            ' each line differs.
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Yhaba)
                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Ykiten + SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Yhaba)
                        End If

                        PrintLine(_fileNumber, Messages.ocj)
                    Next

                ElseIf SharedState.CadData(J, 10) = 2 Or SharedState.CadData(J, 10) = 6 Then
                    ' For 2 and 6, the 0 and 4 triangle is mirrored below the point. With the same
                    ' example values, the apex is 100 below it and the base is 400 below, from X -
                    ' 150 to X + 150.
                    For I = 1 To 3
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        If SharedState.CadData(J, 10) = 2 Then
                            PrintLine(_fileNumber, Messages.lgs)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.ocg)
                            PrintLine(_fileNumber, Messages.obv)
                        Else
                            PrintLine(_fileNumber, Messages.ixk)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                            PrintLine(_fileNumber, Messages.obv)
                        End If

                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten - SharedState.YHeight)
                        ElseIf I = 2 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten)
                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Ykiten)
                        End If
                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                ElseIf SharedState.CadData(J, 10) = 3 Or SharedState.CadData(J, 10) = 7 Then
                    ' For 3 and 7, the 1 and 5 triangle is mirrored to the -X side. The apex is at
                    ' X - Ykiten and the base at X - Ykiten - YHeight, spanning Y - Yhaba to Y +
                    ' Yhaba.
                    For I = 1 To 3
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)

                        If SharedState.CadData(J, 10) = 3 Then
                            PrintLine(_fileNumber, Messages.lgs)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.ocg)
                            PrintLine(_fileNumber, Messages.obv)
                        Else
                            PrintLine(_fileNumber, Messages.ixk)
                            PrintLine(_fileNumber, Messages.ocd)
                            PrintLine(_fileNumber, Messages.oce)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.qjp)
                            PrintLine(_fileNumber, Messages.obv)
                        End If

                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Yhaba)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Yhaba)
                        ElseIf I = 2 Then
                            ' As in the +X case, the side lines run from the apex at X - Ykiten
                            ' out to the two base ends.
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - SharedState.Yhaba)
                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - SharedState.Ykiten - SharedState.YHeight)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + SharedState.Yhaba)
                        End If
                        PrintLine(_fileNumber, Messages.ocj)
                    Next

                End If

1320:
            ElseIf SharedState.CadData(J, 8) = fCd And SharedState.CadData(J, 0) = 201 Then

                ' Drawn only when Danper2UMUchk is True. Otherwise the jump to 1330 leaves the
                ' branch with nothing written.
                If SharedState.Danper2UMUchk = False Then GoTo 1330
                ' Column 12 picks the orientation. 1 lays a diamond along X, 2 lays it along Y,
                ' and any other value lays it along the direction from point (26, 27) to point
                ' (28, 29). Each diamond is 400 long and 200 across, centred on the point, with
                ' these sizes fixed in drawing units.
                If SharedState.CadData(J, 12) = 1 Then
                    ' I = 1 and 2 join the left tip at X - 200 to the top and bottom corners. I =
                    ' 3 and 4 do the same from the right tip at X + 200.
                    For I = 1 To 4
                        ' Diamond lines use Messages.kwo with oce, ocf and qjp in all three
                        ' orientations, with no choice of properties per row.
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.kwo)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.qjp)
                        PrintLine(_fileNumber, Messages.obv)

                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - 200)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + 100)

                        ElseIf I = 2 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - 200)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - 100)

                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + 200)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + 100)

                        ElseIf I = 4 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + 200)
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - 100)
                        End If

                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                ElseIf SharedState.CadData(J, 12) = 2 Then
                    ' I = 1 and 2 start from the lower tip at Y - 200, and I = 3 and 4 from the
                    ' upper tip at Y + 200. The side corners sit at X plus and minus 100.
                    For I = 1 To 4
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.kwo)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.qjp)
                        PrintLine(_fileNumber, Messages.obv)

                        ' Example: the point at (3000, 2000) after the shift gives tips at Y 1800
                        ' and 2200 on X 3000, and corners at X 2900 and 3100 on Y 2000.
                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - 200)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + 100)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))

                        ElseIf I = 2 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - 200)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - 100)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))

                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + 200)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + 100)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))

                        ElseIf I = 4 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + 200)
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - 100)
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0))
                        End If

                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                Else
                    ' (SU1, SU2) is the unit vector from point (26, 27) to point (28, 29). The
                    ' tips sit 200 along it, and the side corners sit 100 along (SU2, -SU1) on
                    ' either side. Example: AA = 0 and BB = 5 give (0, 1), which draws the same
                    ' diamond as column 12 = 2.
                    AA = (SharedState.CadData(J, 28) - SharedState.CadData(J, 26))
                    BB = (SharedState.CadData(J, 29) - SharedState.CadData(J, 27))
                    ' Example: AA = 3 and BB = 4 give a length of 5, so SU1 = 0.6 and SU2 = 0.8.
                    SU1 = AA / (Math.Sqrt(AA ^ 2 + BB ^ 2))
                    SU2 = BB / (Math.Sqrt(AA ^ 2 + BB ^ 2))

                    For I = 1 To 4
                        PrintLine(_fileNumber, Messages.ocb)
                        PrintLine(_fileNumber, Messages.occ)
                        PrintLine(_fileNumber, Messages.kwo)
                        PrintLine(_fileNumber, Messages.ocd)
                        PrintLine(_fileNumber, Messages.oce)
                        PrintLine(_fileNumber, Messages.ocf)
                        PrintLine(_fileNumber, Messages.qjp)
                        PrintLine(_fileNumber, Messages.obv)

                        ' With SU1 = 0.6 and SU2 = 0.8, I = 1 runs from the back tip at (X - 120,
                        ' Y - 160) to the corner at (X + 80, Y - 60), and I = 2 runs from the same
                        ' tip to (X - 80, Y + 60). I = 3 and 4 start from the front tip at (X +
                        ' 120, Y + 160) and reach the same two corners.
                        If I = 1 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - (200 * SU1))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - (200 * SU2))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + (100 * SU2))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - (100 * SU1))

                        ElseIf I = 2 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - (200 * SU1))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - (200 * SU2))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - (100 * SU2))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + (100 * SU1))

                        ElseIf I = 3 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + (200 * SU1))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + (200 * SU2))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + (100 * SU2))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) - (100 * SU1))

                        ElseIf I = 4 Then
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) + (200 * SU1))
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + (200 * SU2))
                            PrintLine(_fileNumber, Messages.och)
                            PrintLine(_fileNumber, SharedState.CadData(J, 1) - SharedState.DxfWidthX(0) - (100 * SU2))
                            PrintLine(_fileNumber, Messages.oci)
                            PrintLine(_fileNumber, SharedState.CadData(J, 2) - SharedState.DxfWidthY(0) + (100 * SU1))
                        End If

                        PrintLine(_fileNumber, Messages.ocj)
                    Next
                End If

1330:
            End If
        Next

        ' Called after the entity pass and before the sheets and closing lines.
        WriteJointReport()

        ' Sheets are added only for floor 1. These fields are set before any sheet routine is
        ' called.
        If fCd = 1 Then
            ' These fields are assigned only for floor 1. On other floors they keep whatever
            ' values they held before this call.
            hCrX = 250
            _labelText = 0.8
            hCrY2 = 425
            hCrY3 = 175
            hCrY4 = 300
            _baseValue = 40000
            _baseX = 30000

            ' JTCHK and JTCHK2 come from the KabeYoso scans at the start. When both are set,
            ' _baseValue is raised by 20000 between the two sheets. Each sheet after the first
            ' starts with _baseX at 30000.
            If JTCHK = True And JTCHK2 = True Then
                WriteWallSpecPage1()
                _baseValue = _baseValue + 20000
                _baseX = 30000
                WriteWallSpecPage2()
            ElseIf JTCHK = True Then
                ' With only one flag set, that sheet is written at the starting _baseValue of
                ' 40000, whichever of the two it is.
                WriteWallSpecPage1()
            ElseIf JTCHK2 = True Then
                WriteWallSpecPage2()
            End If
            ' When neither damper flag is set, only WriteDamperSheet is skipped. The jump lands before
            ' WriteKaku4Records, which runs for every floor. _baseValue is raised by 20000
            ' whatever was printed before. Example: both sheets plus dampers give 40000, 60000 and
            ' 80000 at the three calls; no sheets plus dampers give 60000 for WriteDamperSheet.
            If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then GoTo 1397
            _baseValue = _baseValue + 20000
            _baseX = 30000
            WriteDamperSheet()
        End If
1397:
        ' The jump from the damper test lands here. Floors other than 1, and floor 1 with neither
        ' damper flag set, reach this call by the same path as floor 1 after its sheets.
        WriteKaku4Records()

        WriteKaku3Records()
        ' The Kaku4 and Kaku3 records come before these closing lines, which are the last output
        ' before FileClose.
        PrintLine(_fileNumber, Messages.odt)
        PrintLine(_fileNumber, Messages.ocj)
        PrintLine(_fileNumber, Messages.oez)
        ' FileClose releases the file number and completes the output. It has to come before the
        ' copy below, which reads the finished file from the Templates folder.
        FileClose(_fileNumber)

        ' Runs only when the file was built in the Templates folder. The old file at the chosen
        ' path is removed, the new one is copied there, and the Templates copy is removed. When
        ' the folder is missing or FozonHenkoChk is True, sKEN2 holds only the folder path, so
        ' FILENAME differs from it and nothing is moved.
        If FILENAME = sKEN2 Then
            ' The file at the chosen path is deleted before either copy, so both routes copy into
            ' a path where no file remains.
            If Dir(sKEN) <> "" Then
                System.IO.File.Delete(sKEN)
            End If


            ' Both routes leave the file only at sKEN. FozonHenkoChk2 picks between the System.IO
            ' copy with overwrite and the Visual Basic FileCopy and Kill.
            If SharedState.FozonHenkoChk2 = True Then
                ' The third argument, True, lets File.Copy replace a file at sKEN.
                System.IO.File.Copy(sKEN2, sKEN, True)
                ' Deleting the work file means that, after either route, the Templates folder no
                ' longer holds the export.
                System.IO.File.Delete(sKEN2)
            Else
                ' FileCopy and Kill act on the same two paths as the other route: the work file is
                ' copied first and then removed from Templates.
                FileCopy(sKEN2, sKEN)
                Kill(sKEN2)
            End If
        End If
        ' This line is reached only after the file is closed and, on the Templates route, moved,
        ' so the wait cursor lasts through all of the file work.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

End Class

End Namespace
