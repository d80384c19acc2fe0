Option Strict Off
Option Explicit On

Imports System.Math
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "DXF変換"
    ''' <summary>
    ''' Reads the file chosen in OpenFileDialog1 into the shared entity table for the current view.
    ''' Column 0 holds the entity kind (1, 2 or 3) and columns 1–4 hold numeric fields. Column 5
    ''' holds a code written only in axis views. Column 6 holds a code for kinds 1 and 2 or the
    ''' label text for kind 3. After reading, the method measures the extents, shifts coordinates to
    ''' the chosen origin, and drops long labels, in that order.
    ''' </summary>
    Private Sub LoadDxfFile()
        ' Extents are Integer, so each coordinate copied into them is rounded to a whole number,
        ' ties to even (12.5 becomes 12, 13.5 becomes 14), although the values were read to
        ' tenths. The same rounding applies to the two offsets below. Coordinates must fit in
        ' Integer once rounded, or the assignment overflows.
        Dim DxmaxY As Integer = 0
        ' The minimum and maximum pairs start at 0, but row 1 overwrites all four in the extent
        ' pass. A drawing whose coordinates are all positive therefore still gets its true minimum
        ' rather than 0. The 0 survives only when no row was read.
        Dim DxminY As Integer = 0
        ' X extents of the loaded rows. In axis views their rounded midpoint becomes the
        ' horizontal origin. In floor views DXF_GentenIchi picks min, max or midpoint.
        Dim DxmaxX As Integer = 0
        Dim DxminX As Integer = 0
        ' Horizontal offset taken from every X coordinate in the shift pass. In axis views it is
        ' the rounded centre of the X extent. In floor views it comes from the origin option, and
        ' it stays 0 when that option matches none of 0–4.
        Dim DxWidthX_youso As Integer = 0
        ' Vertical offset, used only by the floor views. Axis views subtract DxminY directly and
        ' leave this at 0.
        Dim DxfHeightY_youso As Integer = 0
        ' Scratch table for the length filter. It has rows 0–1000 and columns 0–9, enough for the
        ' 1000-row cap and all ten columns of the shared tables. It is local, so every call gets a
        ' new array.
        Dim DxfDataTemp(1000, 9) As Object

        ' The current line of the file. Every branch below reads it as a start marker, a group
        ' code or a value.
        Dim inp As String
        ' Holds the text cut out of a kind-3 value line before its last character is removed.
        Dim dln As String
        ' During reading this is the index of the row being filled. After the extent and shift
        ' steps it counts the rows the length filter keeps.
        Dim dxfdatanum As Integer
        Dim FileName1 As String

        ' Pending-value flags, one per group code: RiFlag for ocd (column 6), RoFlag for ocf
        ' (column 5), RtFlag for obv (column 1) and RwFlag for obw (column 2). RsFlag and RbFlag
        ' serve och and oci (columns 3 and 4 of kind 1). Each is raised by its code line and
        ' lowered once the line after it has been stored.
        Dim RiFlag As Boolean
        Dim RoFlag As Boolean
        Dim RtFlag As Boolean
        Dim RwFlag As Boolean
        Dim RsFlag As Boolean
        Dim RbFlag As Boolean
        ' Entity-state flags: LFlag marks a kind-1 row in progress, LOFlag a kind-2 row and LgFlag
        ' a kind-3 row. Each start marker sets its own flag and clears the other two, so at most
        ' one is True at a time.
        Dim LFlag As Boolean
        Dim LOFlag As Boolean
        Dim LgFlag As Boolean
        ' Pending flag for the obx value, which goes to column 3 for kinds 2 and 3.
        Dim LxFlag As Boolean
        ' Pending flag for the obz value, the text that kind 3 stores in column 6.
        Dim GFlag As Boolean
        Dim Gi_FirstInput As Boolean

        ' Set before the existence check, so it stays 2 even when a missing file ends the method
        ' early.
        SharedState.ReadChk = 2      '読込み中 

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor ' カーソルを砂時計にする
        ' Every flag starts False, so lines before the first start marker match no branch and are
        ' skipped.
        LFlag = False
        LOFlag = False
        LgFlag = False
        RoFlag = False
        RtFlag = False
        RwFlag = False
        RsFlag = False
        RbFlag = False
        RiFlag = False
        LxFlag = False
        GFlag = False
        Gi_FirstInput = False
        ' Counting restarts at 0 on each call. A load therefore overwrites the active table from
        ' row 1 upward and appends nothing to rows left by an earlier load.
        dxfdatanum = 0

        ' The method uses whatever name the dialog last held and never shows the dialog itself, so
        ' the caller decides which file is loaded.
        FileName1 = OpenFileDialog1.FileName

        ' The cursor is restored before the message box so the dialog does not appear under the
        ' wait cursor.
        If Dir(FileName1) = "" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            System.Windows.Forms.MessageBox.Show(Messages.ofa, Messages.imf, _
             System.Windows.Forms.MessageBoxButtons.OK, _
             System.Windows.Forms.MessageBoxIcon.Exclamation)
            ' On this path no table, count or extent is changed.
            Exit Sub
        End If

        ' DXFファイルを読込む
        _fileNumber = FreeFile()
        ' Each group-code line is followed by its value line. The flags below remember which code
        ' was just seen, so the next line lands in the right column.
        FileOpen(_fileNumber, FileName1, OpenMode.Input)

        ' FileOpen sits before this Try, so if opening fails the exception leaves the method with
        ' the wait cursor still set and the Finally never runs. The Try spans only the read loop.
        ' The extent, shift and filter steps after End Try run outside it.
        Try
        ' EOF is tested before each read. An empty file leaves the loop at once with no rows, and
        ' the step after the loop then stores a count of 0 for the active table.
        Do While Not EOF(_fileNumber)   ' ファイルの末尾まで繰り返し
            ' Each line is read once and never pushed back. After a start marker sets its entity
            ' flag, the same line is also passed to that entity's branch below in this iteration.
            inp = LineInput(_fileNumber)
            ' Start markers are looked for only between entities. Until the entity's closing field
            ' arrives (the oci value for kind 1, the obx value for kind 2, the obz value for kind
            ' 3), later start markers are not recognised and their lines keep feeding the current
            ' row.
            If Not LFlag And Not LOFlag And Not LgFlag Then
                ' Markers are compared after UCase. Group codes below are compared exactly, with
                ' no trimming or case folding, so a code line must match its constant character
                ' for character, including any padding.
                If UCase(inp) = Messages.ocb Then
                    ' Setting one entity flag and clearing the other two keeps the three states
                    ' exclusive, so exactly one of the entity branches below receives the
                    ' following lines.
                    LFlag = True
                    LOFlag = False
                    LgFlag = False

                    ' Rows are numbered from 1, and row 0 is never written. The 1001st start
                    ' marker hits the 1000-row cap: that row is not created, the count is set back
                    ' to 1000, and the rest of the file is skipped. The 1000 rows already read
                    ' still go through the extent, shift and filter steps.
                    dxfdatanum = dxfdatanum + 1
                    If dxfdatanum = 1001 Then
                        ' This message appears while the wait cursor is still set and the file is
                        ' still open. The cursor is reset only after the extent, shift and filter
                        ' steps have finished.
                        MsgBox(Messages.ofb, MsgBoxStyle.Information, Messages.ofc)
                        dxfdatanum = 1000
                        ' Leaving the loop here skips every remaining line, including the fields
                        ' of the entity that would have become row 1001. Control goes to the
                        ' Finally, then on to the extent pass.
                        Exit Do
                    End If
                    ' Only one table is written per load: DxfDataX for AxisDisplay 1, DxfDataY for
                    ' 2, or DxfData1–3 by Kaisu when AxisDisplay is 0. For any other combination,
                    ' entities are counted but stored nowhere, and no count or extent is updated
                    ' after the loop.
                    If SharedState.AxisDisplay = 1 Then
                        ' This method does not clear a row before filling it. Columns an entity
                        ' does not set keep whatever the shared table held there before: column 5
                        ' in floor views, column 4 for kind 2, column 6 for a kind-3 row without
                        ' obz, and columns 7–9 always.
                        SharedState.DxfDataX(dxfdatanum, 0) = 1
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 0) = 1
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 0) = 1
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 0) = 1
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 0) = 1
                    End If

                ElseIf UCase(inp) = Messages.ocy Then
                    ' A kind-2 row takes its fields from ocd, ocf, obv, obw and obx. It ends on
                    ' the obx value, so it never writes the column that och and oci fill for kind
                    ' 1.
                    LFlag = False
                    LOFlag = True
                    LgFlag = False

                    ' All three kinds share this one counter, so the 1000-row cap counts lines,
                    ' kind-2 entities and kind-3 entities together.
                    dxfdatanum = dxfdatanum + 1
                    If dxfdatanum = 1001 Then
                        MsgBox(Messages.ofb, MsgBoxStyle.Information, Messages.ofc)
                        dxfdatanum = 1000
                        Exit Do
                    End If
                    If SharedState.AxisDisplay = 1 Then
                        ' Column 0 is written when the marker is seen, before any field arrives.
                        ' An entity cut off by the end of the file still has its kind recorded and
                        ' is counted as a row.
                        SharedState.DxfDataX(dxfdatanum, 0) = 2
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 0) = 2
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 0) = 2
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 0) = 2
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 0) = 2
                    End If

                ElseIf UCase(inp) = Messages.ocv Or UCase(inp) = Messages.ofd Then
                    ' Kind 3 accepts either of two marker texts, both compared after UCase. Its
                    ' fields come from ocf, obv, obw, obx and obz.
                    LFlag = False
                    LOFlag = False
                    LgFlag = True

                    dxfdatanum = dxfdatanum + 1
                    If dxfdatanum = 1001 Then
                        MsgBox(Messages.ofb, MsgBoxStyle.Information, Messages.ofc)
                        dxfdatanum = 1000
                        Exit Do
                    End If
                    If SharedState.AxisDisplay = 1 Then
                        ' A kind-3 row cut off by the end of the file before its obz value still
                        ' counts. The length filter later tests whatever column 6 then holds.
                        SharedState.DxfDataX(dxfdatanum, 0) = 3
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 0) = 3
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 0) = 3
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 0) = 3
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 0) = 3
                    End If

                End If
            End If

            ' Kind-1 fields: the ocd value goes to column 6, ocf to column 5, obv and obw to
            ' columns 1 and 2, och and oci to columns 3 and 4. The row ends when the oci value is
            ' read. Codes after that are ignored until the next start marker.
            If LFlag Then
                ' Each line is tested as a group code before it is taken as the pending value. A
                ' value line whose text equals one of these codes is therefore read as a code, and
                ' the field waiting for it stays unset.
                If inp = Messages.ocd Then
                    ' Codes and pending values are tested in a fixed chain: ocd, its value, ocf,
                    ' its value, obv, and so on. A line is taken as a pending value only when no
                    ' code earlier in the chain matches it, so the same text can act as a code in
                    ' one position and as a value in another.
                    RiFlag = True
                ElseIf RiFlag Then
                    ' Several value strings map to each code from 1 to 4. Any other value stores
                    ' 0, and the original text is not kept.
                    If inp = Messages.ocz Or inp = Messages.ofe Or inp = Messages.off Then
                        ' This nested choice of table is repeated for every field stored in this
                        ' method. Any change to how the active table is picked has to be made in
                        ' each copy, or fields will land in different tables.
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 1
                        End If
                    ElseIf inp = Messages.oej Or inp = Messages.ofg Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 2
                        End If
                    ElseIf inp = Messages.oeo Or inp = Messages.ofh Or inp = Messages.ofi Or inp = Messages.ofj Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 3
                        End If
                    ElseIf inp = Messages.oer Or inp = Messages.ofk Or inp = Messages.ofl Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 4
                        End If
                    Else
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 0
                        End If
                    End If
                    ' Cleared straight after storing, so only the single line after ocd is taken
                    ' as its value. A second value line is tested afresh against the codes and
                    ' otherwise ignored.
                    RiFlag = False
                ElseIf inp = Messages.ocf Then
                    RoFlag = True
                ElseIf RoFlag Then
                    ' Val reads the leading number of the line, and non-numeric text gives 0.
                    ' Mapping: 5→1, 3→2, 4→3, 1→4, 6→5, 2→6. Anything else, including 0, is stored
                    ' as 2, the same as 3. Floor views never write column 5.
                    If Val(inp) = 5 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 1
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 1
                        End If
                    ElseIf Val(inp) = 3 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    ElseIf Val(inp) = 4 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 3
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 3
                        End If
                    ElseIf Val(inp) = 1 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 4
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 4
                        End If
                    ElseIf Val(inp) = 6 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 5
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 5
                        End If
                    ElseIf Val(inp) = 2 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 6
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 6
                        End If
                    Else
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    End If
                    ' Cleared in every view. In floor views the line after ocf is therefore
                    ' consumed without being stored anywhere.
                    RoFlag = False
                ElseIf inp = Messages.obv Then
                    RtFlag = True
                ElseIf RtFlag Then
                    ' Column 1 holds the X of the entity's first point. The extent and shift
                    ' passes read it as X and column 2 as Y.
                    If SharedState.AxisDisplay = 1 Then
                        ' Truncates toward zero to one decimal. 123.456 becomes 1234.56, then
                        ' 1234, then 123.4. -2.37 becomes -23.7, then -23, then -2.3. Text Val
                        ' cannot read becomes 0.
                        SharedState.DxfDataX(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    End If
                    RtFlag = False
                ElseIf inp = Messages.obw Then
                    RwFlag = True
                ElseIf RwFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        ' A value below one tenth, such as 0.09, becomes 0.9, then 0 after Fix,
                        ' and is stored as 0.
                        SharedState.DxfDataX(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    End If
                    RwFlag = False
                ElseIf inp = Messages.och Then
                    ' For kind 1 the och value fills column 3, the X of the second point. The
                    ' extent pass pairs it with column 1 when finding the X range.
                    RsFlag = True
                ElseIf RsFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    End If
                    RsFlag = False
                ElseIf inp = Messages.oci Then
                    ' The oci value fills column 4, the Y of the second point, and also ends the
                    ' kind-1 row.
                    RbFlag = True
                ElseIf RbFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 4) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 4) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 4) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 4) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 4) = Fix(Val(inp) * 10) / 10
                    End If
                    RbFlag = False
                    ' Both flags must be cleared so the next line can again be tested as a start
                    ' marker.
                    LFlag = False
                End If
            ElseIf LOFlag Then
                ' Kind 2 has no och or oci branch. Such lines inside a kind-2 row are ignored
                ' unless a pending flag earlier in the chain takes them as its value.
                If inp = Messages.ocd Then
                    RiFlag = True
                ElseIf RiFlag Then
                    ' Same value-to-code mapping as for kind 1.
                    If inp = Messages.ocz Or inp = Messages.ofe Or inp = Messages.off Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 1
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 1
                        End If
                    ElseIf inp = Messages.oej Or inp = Messages.ofg Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 2
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 2
                        End If
                    ElseIf inp = Messages.oeo Or inp = Messages.ofh Or inp = Messages.ofi Or inp = Messages.ofj Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 3
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 3
                        End If
                    ElseIf inp = Messages.oer Or inp = Messages.ofk Or inp = Messages.ofl Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 4
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 4
                        End If
                    Else
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                            SharedState.DxfData1(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                            SharedState.DxfData2(dxfdatanum, 6) = 0
                        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                            SharedState.DxfData3(dxfdatanum, 6) = 0
                        End If
                    End If
                    RiFlag = False
                ElseIf inp = Messages.ocf Then
                    RoFlag = True
                ElseIf RoFlag Then
                    ' Same column-5 mapping as for kind 1, including the default of 2.
                    If Val(inp) = 5 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 1
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 1
                        End If
                    ElseIf Val(inp) = 3 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    ElseIf Val(inp) = 4 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 3
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 3
                        End If
                    ElseIf Val(inp) = 1 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 4
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 4
                        End If
                    ElseIf Val(inp) = 6 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 5
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 5
                        End If
                    ElseIf Val(inp) = 2 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 6
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 6
                        End If
                    Else
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    End If
                    RoFlag = False
                ElseIf inp = Messages.obv Then
                    RtFlag = True
                ElseIf RtFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        ' Same truncation to tenths as for kind 1.
                        SharedState.DxfDataX(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    End If
                    RtFlag = False
                ElseIf inp = Messages.obw Then
                    RwFlag = True
                ElseIf RwFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    End If
                    RwFlag = False
                ElseIf inp = Messages.obx Then
                    ' obx ends a kind-2 row. Its value goes to column 3, which kind 1 fills from
                    ' och instead. The extent and shift passes leave this column alone for kind 2.
                    LxFlag = True
                ElseIf LxFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    End If
                    LxFlag = False
                    ' Ends the kind-2 row.
                    LOFlag = False
                End If

            ElseIf LgFlag Then
                ' Kind 3 has no ocd branch, so ocd lines inside a label row are ignored. For this
                ' kind, column 6 is filled only from the obz text.
                If inp = Messages.ocf Then
                    RoFlag = True
                ElseIf RoFlag Then
                    If Val(inp) = 5 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 1
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 1
                        End If
                    ElseIf Val(inp) = 3 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    ElseIf Val(inp) = 4 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 3
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 3
                        End If
                    ElseIf Val(inp) = 1 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 4
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 4
                        End If
                    ElseIf Val(inp) = 6 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 5
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 5
                        End If
                    ElseIf Val(inp) = 2 Then
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 6
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 6
                        End If
                    Else
                        If SharedState.AxisDisplay = 1 Then
                            SharedState.DxfDataX(dxfdatanum, 5) = 2
                        ElseIf SharedState.AxisDisplay = 2 Then
                            SharedState.DxfDataY(dxfdatanum, 5) = 2
                        End If
                    End If
                    RoFlag = False
                ElseIf inp = Messages.obv Then
                    RtFlag = True
                ElseIf RtFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        ' The obv and obw values give a kind-3 row its only position, and that
                        ' point is all the extent pass reads for this kind.
                        SharedState.DxfDataX(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 1) = Fix(Val(inp) * 10) / 10
                    End If
                    RtFlag = False
                ElseIf inp = Messages.obw Then
                    RwFlag = True
                ElseIf RwFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 2) = Fix(Val(inp) * 10) / 10
                    End If
                    RwFlag = False
                ElseIf inp = Messages.obx Then
                    ' Kind 3 also stores the obx value in column 3 but, unlike kind 2, does not
                    ' close the row there.
                    LxFlag = True
                ElseIf LxFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        SharedState.DxfDataX(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 2 Then
                        SharedState.DxfDataY(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        SharedState.DxfData1(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        SharedState.DxfData2(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        SharedState.DxfData3(dxfdatanum, 3) = Fix(Val(inp) * 10) / 10
                    End If
                    ' Only the pending flag is cleared. LgFlag stays set until the obz value
                    ' arrives.
                    LxFlag = False
                ElseIf inp = Messages.obz Then
                    ' obz is the only code that ends a kind-3 row. Its value line is stored as
                    ' text and never passed through Val.
                    GFlag = True
                ElseIf GFlag Then
                    If SharedState.AxisDisplay = 1 Then
                        ' When the line contains both jqv and jqw, the label kept is everything
                        ' after the first jta, minus the last character. If jta is absent, InStr
                        ' gives 0 and Mid starts at character 1, so only the last character is
                        ' dropped. When nothing follows jta, the label kept is empty.
                        If InStr(inp, Messages.jqv) > 0 And InStr(inp, Messages.jqw) > 0 Then
                            ' Worked case: if jta is at position 4 of a 10-character line, Mid
                            ' returns characters 5 to 10, six characters. Left then keeps the
                            ' first five of them.
                            dln = Mid(inp, InStr(inp, Messages.jta) + 1)
                            ' Max keeps the length argument at 0 or above. An empty dln gives Left
                            ' a length of 0 instead of -1, which Left would reject with an
                            ' exception.
                            SharedState.DxfDataX(dxfdatanum, 6) = Strings.Left(dln, Max(Len(dln) - 1, 0))
                        Else
                            ' Lines without both markers are stored exactly as read, with no
                            ' trimming and no character removed.
                            SharedState.DxfDataX(dxfdatanum, 6) = inp
                        End If
                    ElseIf SharedState.AxisDisplay = 2 Then
                        ' Same label extraction as for the X-axis table.
                        If InStr(inp, Messages.jqv) > 0 And InStr(inp, Messages.jqw) > 0 Then
                            dln = Mid(inp, InStr(inp, Messages.jta) + 1)
                            SharedState.DxfDataY(dxfdatanum, 6) = Strings.Left(dln, Max(Len(dln) - 1, 0))
                        Else
                            SharedState.DxfDataY(dxfdatanum, 6) = inp
                        End If
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
                        If InStr(inp, Messages.jqv) > 0 And InStr(inp, Messages.jqw) > 0 Then
                            dln = Mid(inp, InStr(inp, Messages.jta) + 1)
                            SharedState.DxfData1(dxfdatanum, 6) = Strings.Left(dln, Max(Len(dln) - 1, 0))
                        Else
                            SharedState.DxfData1(dxfdatanum, 6) = inp
                        End If
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
                        If InStr(inp, Messages.jqv) > 0 And InStr(inp, Messages.jqw) > 0 Then
                            dln = Mid(inp, InStr(inp, Messages.jta) + 1)
                            SharedState.DxfData2(dxfdatanum, 6) = Strings.Left(dln, Max(Len(dln) - 1, 0))
                        Else
                            SharedState.DxfData2(dxfdatanum, 6) = inp
                        End If
                    ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
                        If InStr(inp, Messages.jqv) > 0 And InStr(inp, Messages.jqw) > 0 Then
                            dln = Mid(inp, InStr(inp, Messages.jta) + 1)
                            SharedState.DxfData3(dxfdatanum, 6) = Strings.Left(dln, Max(Len(dln) - 1, 0))
                        Else
                            SharedState.DxfData3(dxfdatanum, 6) = inp
                        End If
                    End If
                    GFlag = False
                    ' Ends the kind-3 row. A kind-3 entity with no obz keeps taking lines until a
                    ' later obz value arrives.
                    LgFlag = False
                End If

            End If
        Loop

        Catch
            ' A read or conversion error resets the cursor and is rethrown unchanged, and the
            ' Finally then closes the file. Rows already written to the shared table stay there,
            ' but their count, the extents and the filter are not updated on this path.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Throw
        Finally
            ' Exit Do at the cap and an exception in the loop both pass through here, so the file
            ' is closed on those paths too.
            FileClose(_fileNumber)
        End Try

        ' i3 and i5 are declared as Object, so the filter loops that use them as counters rely on
        ' Option Strict Off. Their values still run over whole numbers from 1 to the count.
        Dim i1, i2, i4, i6 As Integer
        Dim i3, i5 As Object
        ' Only the table filled above is measured and shifted. The other tables, and the extents
        ' this view does not write, keep the values they had before the call.
        If SharedState.AxisDisplay = 1 Then
            ' Stored before the extent pass. The label filter at the end may lower it.
            SharedState.DxfDataXcount = dxfdatanum
            ' Only kind-1 rows add both points (columns 1–2 and 3–4) to the extents. Kinds 2 and 3
            ' add columns 1–2 only, so their column 3 is not treated as a coordinate. Row 1 seeds
            ' the extents. With no rows the loop does not run, every extent stays 0, and the
            ' shifts below do nothing.
            For i1 = 1 To dxfdatanum
                If i1 = 1 Then
                    If SharedState.DxfDataX(i1, 0) = 1 Then
                        ' A kind-1 row may list its higher point first, so each axis checks both
                        ' orders.
                        If SharedState.DxfDataX(i1, 2) < SharedState.DxfDataX(i1, 4) Then
                            DxmaxY = SharedState.DxfDataX(i1, 4)
                            DxminY = SharedState.DxfDataX(i1, 2)
                        Else
                            DxmaxY = SharedState.DxfDataX(i1, 2)
                            DxminY = SharedState.DxfDataX(i1, 4)
                        End If
                        If SharedState.DxfDataX(i1, 1) < SharedState.DxfDataX(i1, 3) Then
                            DxmaxX = SharedState.DxfDataX(i1, 3)
                            DxminX = SharedState.DxfDataX(i1, 1)
                        Else
                            DxmaxX = SharedState.DxfDataX(i1, 1)
                            DxminX = SharedState.DxfDataX(i1, 3)
                        End If
                    Else
                        ' Single-point rows seed minimum and maximum from the same point.
                        DxmaxY = SharedState.DxfDataX(i1, 2)
                        DxminY = SharedState.DxfDataX(i1, 2)
                        DxmaxX = SharedState.DxfDataX(i1, 1)
                        DxminX = SharedState.DxfDataX(i1, 1)
                    End If
                Else
                    ' Later rows can only widen the extents. Example: row 1 is kind 1 from (10, 0)
                    ' to (0, 50), giving X 0 to 10 and Y 0 to 50. Row 2 is kind 3 at (-5, 60),
                    ' which widens this to X -5 to 10 and Y 0 to 60.
                    If SharedState.DxfDataX(i1, 0) = 1 Then
                        If SharedState.DxfDataX(i1, 2) < SharedState.DxfDataX(i1, 4) Then
                            If DxmaxY < SharedState.DxfDataX(i1, 4) Then DxmaxY = SharedState.DxfDataX(i1, 4)
                            If DxminY > SharedState.DxfDataX(i1, 2) Then DxminY = SharedState.DxfDataX(i1, 2)
                        Else
                            If DxmaxY < SharedState.DxfDataX(i1, 2) Then DxmaxY = SharedState.DxfDataX(i1, 2)
                            If DxminY > SharedState.DxfDataX(i1, 4) Then DxminY = SharedState.DxfDataX(i1, 4)
                        End If
                        If SharedState.DxfDataX(i1, 1) < SharedState.DxfDataX(i1, 3) Then
                            If DxmaxX < SharedState.DxfDataX(i1, 3) Then DxmaxX = SharedState.DxfDataX(i1, 3)
                            If DxminX > SharedState.DxfDataX(i1, 1) Then DxminX = SharedState.DxfDataX(i1, 1)
                        Else
                            If DxmaxX < SharedState.DxfDataX(i1, 1) Then DxmaxX = SharedState.DxfDataX(i1, 1)
                            If DxminX > SharedState.DxfDataX(i1, 3) Then DxminX = SharedState.DxfDataX(i1, 3)
                        End If
                    Else
                        If DxmaxY < SharedState.DxfDataX(i1, 2) Then DxmaxY = SharedState.DxfDataX(i1, 2)
                        If DxminY > SharedState.DxfDataX(i1, 2) Then DxminY = SharedState.DxfDataX(i1, 2)
                        If DxmaxX < SharedState.DxfDataX(i1, 1) Then DxmaxX = SharedState.DxfDataX(i1, 1)
                        If DxminX > SharedState.DxfDataX(i1, 1) Then DxminX = SharedState.DxfDataX(i1, 1)
                    End If
                End If
            Next

            ' In axis views X is centred on the middle of its extent and Y is measured up from the
            ' lowest point. Example: minX -100 and maxX 301 give (201 × 10) / 2 = 1005, then
            ' 100.5, which the Integer stores as 100 (ties to even). The width then runs from -200
            ' to 201. The product (max + min) × 10 is Integer arithmetic and overflows once |max +
            ' min| exceeds 214,748,364.
            DxWidthX_youso = Fix(((DxmaxX + DxminX) * 10) / 2) / 10
            ' The centre lies between min and max after rounding, so DxfWidthX(0) is never above 0
            ' and DxfWidthX(1) never below 0.
            SharedState.DxfWidthX(0) = DxminX - DxWidthX_youso
            SharedState.DxfWidthX(1) = DxmaxX - DxWidthX_youso
            SharedState.DxfHeightX(0) = 0
            ' Height starts at 0 because Y is shifted by minY below.
            SharedState.DxfHeightX(1) = DxmaxY - DxminY

            ' The shift must follow the finished extent pass, because it rewrites the same columns
            ' the pass reads. Kind-1 rows move both points. Other rows move only columns 1–2, and
            ' their column 3 keeps its read value.
            For i1 = 1 To dxfdatanum
                If SharedState.DxfDataX(i1, 0) = 1 Then
                    ' The table keeps tenths while the offsets are whole numbers, so fractions
                    ' survive the shift. A lowest Y of 12.3 gives DxminY 12 and becomes 0.3. A
                    ' lowest Y of 12.6 gives DxminY 13 and becomes about -0.4.
                    SharedState.DxfDataX(i1, 2) = SharedState.DxfDataX(i1, 2) - DxminY
                    SharedState.DxfDataX(i1, 4) = SharedState.DxfDataX(i1, 4) - DxminY
                    SharedState.DxfDataX(i1, 1) = SharedState.DxfDataX(i1, 1) - DxWidthX_youso
                    SharedState.DxfDataX(i1, 3) = SharedState.DxfDataX(i1, 3) - DxWidthX_youso
                Else
                    SharedState.DxfDataX(i1, 2) = SharedState.DxfDataX(i1, 2) - DxminY
                    SharedState.DxfDataX(i1, 1) = SharedState.DxfDataX(i1, 1) - DxWidthX_youso
                End If
            Next


        ElseIf SharedState.AxisDisplay = 2 Then
            ' Same steps as the X-axis view, stored in DxfWidthY and DxfHeightY.
            SharedState.DxfDataYcount = dxfdatanum
            ' This pass is a copy of the X-axis pass applied to DxfDataY. A change to one must be
            ' repeated in the other for both views to measure the same way.
            For i1 = 1 To dxfdatanum
                If i1 = 1 Then
                    If SharedState.DxfDataY(i1, 0) = 1 Then
                        If SharedState.DxfDataY(i1, 2) < SharedState.DxfDataY(i1, 4) Then
                            DxmaxY = SharedState.DxfDataY(i1, 4)
                            DxminY = SharedState.DxfDataY(i1, 2)
                        Else
                            DxmaxY = SharedState.DxfDataY(i1, 2)
                            DxminY = SharedState.DxfDataY(i1, 4)
                        End If
                        If SharedState.DxfDataY(i1, 1) < SharedState.DxfDataY(i1, 3) Then
                            DxmaxX = SharedState.DxfDataY(i1, 3)
                            DxminX = SharedState.DxfDataY(i1, 1)
                        Else
                            DxmaxX = SharedState.DxfDataY(i1, 1)
                            DxminX = SharedState.DxfDataY(i1, 3)
                        End If
                    Else
                        DxmaxY = SharedState.DxfDataY(i1, 2)
                        DxminY = SharedState.DxfDataY(i1, 2)
                        DxmaxX = SharedState.DxfDataY(i1, 1)
                        DxminX = SharedState.DxfDataY(i1, 1)
                    End If
                Else
                    If SharedState.DxfDataY(i1, 0) = 1 Then
                        If SharedState.DxfDataY(i1, 2) < SharedState.DxfDataY(i1, 4) Then
                            If DxmaxY < SharedState.DxfDataY(i1, 4) Then DxmaxY = SharedState.DxfDataY(i1, 4)
                            If DxminY > SharedState.DxfDataY(i1, 2) Then DxminY = SharedState.DxfDataY(i1, 2)
                        Else
                            If DxmaxY < SharedState.DxfDataY(i1, 2) Then DxmaxY = SharedState.DxfDataY(i1, 2)
                            If DxminY > SharedState.DxfDataY(i1, 4) Then DxminY = SharedState.DxfDataY(i1, 4)
                        End If
                        If SharedState.DxfDataY(i1, 1) < SharedState.DxfDataY(i1, 3) Then
                            If DxmaxX < SharedState.DxfDataY(i1, 3) Then DxmaxX = SharedState.DxfDataY(i1, 3)
                            If DxminX > SharedState.DxfDataY(i1, 1) Then DxminX = SharedState.DxfDataY(i1, 1)
                        Else
                            If DxmaxX < SharedState.DxfDataY(i1, 1) Then DxmaxX = SharedState.DxfDataY(i1, 1)
                            If DxminX > SharedState.DxfDataY(i1, 3) Then DxminX = SharedState.DxfDataY(i1, 3)
                        End If
                    Else
                        If DxmaxY < SharedState.DxfDataY(i1, 2) Then DxmaxY = SharedState.DxfDataY(i1, 2)
                        If DxminY > SharedState.DxfDataY(i1, 2) Then DxminY = SharedState.DxfDataY(i1, 2)
                        If DxmaxX < SharedState.DxfDataY(i1, 1) Then DxmaxX = SharedState.DxfDataY(i1, 1)
                        If DxminX > SharedState.DxfDataY(i1, 1) Then DxminX = SharedState.DxfDataY(i1, 1)
                    End If
                End If
            Next

            ' The Y-axis view ignores DXF_GentenIchi: X is always centred and Y always starts from
            ' the lowest point, exactly as in the X-axis view.
            DxWidthX_youso = Fix(((DxmaxX + DxminX) * 10) / 2) / 10
            SharedState.DxfWidthY(0) = DxminX - DxWidthX_youso
            SharedState.DxfWidthY(1) = DxmaxX - DxWidthX_youso
            SharedState.DxfHeightY(0) = 0
            SharedState.DxfHeightY(1) = DxmaxY - DxminY

            ' As in the X view, this shift runs only after the extents have been taken from the
            ' unshifted values.
            For i1 = 1 To dxfdatanum
                If SharedState.DxfDataY(i1, 0) = 1 Then
                    SharedState.DxfDataY(i1, 2) = SharedState.DxfDataY(i1, 2) - DxminY
                    SharedState.DxfDataY(i1, 4) = SharedState.DxfDataY(i1, 4) - DxminY
                    SharedState.DxfDataY(i1, 1) = SharedState.DxfDataY(i1, 1) - DxWidthX_youso
                    SharedState.DxfDataY(i1, 3) = SharedState.DxfDataY(i1, 3) - DxWidthX_youso
                Else
                    SharedState.DxfDataY(i1, 2) = SharedState.DxfDataY(i1, 2) - DxminY
                    SharedState.DxfDataY(i1, 1) = SharedState.DxfDataY(i1, 1) - DxWidthX_youso
                End If
            Next

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
            ' Floor views measure extents the same way, but take the origin from DXF_GentenIchi
            ' and shift Y by an offset instead of minY.
            SharedState.DxfData1count = dxfdatanum

            ' Floor extents are gathered in full before the origin is chosen, because options 0–4
            ' all read the finished minimum and maximum.
            For i1 = 1 To dxfdatanum
                If i1 = 1 Then
                    If SharedState.DxfData1(i1, 0) = 1 Then
                        If SharedState.DxfData1(i1, 2) < SharedState.DxfData1(i1, 4) Then
                            DxmaxY = SharedState.DxfData1(i1, 4)
                            DxminY = SharedState.DxfData1(i1, 2)
                        Else
                            DxmaxY = SharedState.DxfData1(i1, 2)
                            DxminY = SharedState.DxfData1(i1, 4)
                        End If
                        If SharedState.DxfData1(i1, 1) < SharedState.DxfData1(i1, 3) Then
                            DxmaxX = SharedState.DxfData1(i1, 3)
                            DxminX = SharedState.DxfData1(i1, 1)
                        Else
                            DxmaxX = SharedState.DxfData1(i1, 1)
                            DxminX = SharedState.DxfData1(i1, 3)
                        End If
                    Else
                        DxmaxY = SharedState.DxfData1(i1, 2)
                        DxminY = SharedState.DxfData1(i1, 2)
                        DxmaxX = SharedState.DxfData1(i1, 1)
                        DxminX = SharedState.DxfData1(i1, 1)
                    End If
                Else
                    If SharedState.DxfData1(i1, 0) = 1 Then
                        If SharedState.DxfData1(i1, 2) < SharedState.DxfData1(i1, 4) Then
                            If DxmaxY < SharedState.DxfData1(i1, 4) Then DxmaxY = SharedState.DxfData1(i1, 4)
                            If DxminY > SharedState.DxfData1(i1, 2) Then DxminY = SharedState.DxfData1(i1, 2)
                        Else
                            If DxmaxY < SharedState.DxfData1(i1, 2) Then DxmaxY = SharedState.DxfData1(i1, 2)
                            If DxminY > SharedState.DxfData1(i1, 4) Then DxminY = SharedState.DxfData1(i1, 4)
                        End If
                        If SharedState.DxfData1(i1, 1) < SharedState.DxfData1(i1, 3) Then
                            If DxmaxX < SharedState.DxfData1(i1, 3) Then DxmaxX = SharedState.DxfData1(i1, 3)
                            If DxminX > SharedState.DxfData1(i1, 1) Then DxminX = SharedState.DxfData1(i1, 1)
                        Else
                            If DxmaxX < SharedState.DxfData1(i1, 1) Then DxmaxX = SharedState.DxfData1(i1, 1)
                            If DxminX > SharedState.DxfData1(i1, 3) Then DxminX = SharedState.DxfData1(i1, 3)
                        End If
                    Else
                        If DxmaxY < SharedState.DxfData1(i1, 2) Then DxmaxY = SharedState.DxfData1(i1, 2)
                        If DxminY > SharedState.DxfData1(i1, 2) Then DxminY = SharedState.DxfData1(i1, 2)
                        If DxmaxX < SharedState.DxfData1(i1, 1) Then DxmaxX = SharedState.DxfData1(i1, 1)
                        If DxminX > SharedState.DxfData1(i1, 1) Then DxminX = SharedState.DxfData1(i1, 1)
                    End If
                End If
            Next

            ' Origin choice: 0 = (minX, maxY), 1 = (maxX, maxY), 2 = (minX, minY), 3 = (maxX,
            ' minY), 4 = centre of the extents. Any other value leaves both offsets at 0, so
            ' coordinates are not shifted. The extents are already whole numbers, so truncating to
            ' tenths leaves cases 0–3 unchanged. Only the centre can produce a .5, which the
            ' Integer then rounds to even.
            If SharedState.DXF_GentenIchi = 0 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 1 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 2 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 3 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 4 Then
                ' Worked centre cases: X from -3 to 6 gives (3 × 10) / 2 = 15, then 1.5, stored as
                ' 2. X from 0 to 5 gives 25, then 2.5, also stored as 2, because Integer rounding
                ' goes to the even neighbour.
                DxWidthX_youso = Fix(((DxmaxX + DxminX) * 10) / 2) / 10
                ' The vertical centre uses the same integer sum, so it also overflows once |maxY +
                ' minY| times 10 passes the Integer range, and it rounds .5 to even as well.
                DxfHeightY_youso = Fix(((DxmaxY + DxminY) * 10) / 2) / 10
            End If


            ' Every floor view writes DxfWidthY and DxfHeightY, the same fields the Y-axis view
            ' writes. Loading a floor therefore replaces the extents left by a Y-axis load, and
            ' the reverse. Example with option 2 and extents X 0 to 900, Y 0 to 600: width 0 to
            ' 900, height 0 to 600. With option 0 the height becomes -600 to 0.
            SharedState.DxfWidthY(0) = DxminX - DxWidthX_youso
            SharedState.DxfWidthY(1) = DxmaxX - DxWidthX_youso
            ' Unlike the axis views, the lower height bound is computed rather than fixed at 0.
            ' Options 0 and 1 give a range from at most 0 up to 0, options 2 and 3 give 0 up to at
            ' least 0, and option 4 spans 0. Any other option leaves the raw extents.
            SharedState.DxfHeightY(0) = DxminY - DxfHeightY_youso
            SharedState.DxfHeightY(1) = DxmaxY - DxfHeightY_youso

            For i1 = 1 To dxfdatanum
                If SharedState.DxfData1(i1, 0) = 1 Then
                    ' Subtracting maxY (options 0 and 1) leaves every Y at or below 0, and
                    ' subtracting minY (options 2 and 3) leaves them at or above 0. The exception
                    ' is up to half a unit of drift, because the extents were rounded to whole
                    ' numbers.
                    SharedState.DxfData1(i1, 2) = SharedState.DxfData1(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData1(i1, 4) = SharedState.DxfData1(i1, 4) - DxfHeightY_youso
                    SharedState.DxfData1(i1, 1) = SharedState.DxfData1(i1, 1) - DxWidthX_youso
                    SharedState.DxfData1(i1, 3) = SharedState.DxfData1(i1, 3) - DxWidthX_youso
                Else
                    SharedState.DxfData1(i1, 2) = SharedState.DxfData1(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData1(i1, 1) = SharedState.DxfData1(i1, 1) - DxWidthX_youso
                End If

            Next

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
            ' Same steps as floor 1, on DxfData2.
            SharedState.DxfData2count = dxfdatanum

            ' Floor 2 keeps its own table and count but reads the same DXF_GentenIchi as the other
            ' floors, so all three use one origin option.
            For i1 = 1 To dxfdatanum
                If i1 = 1 Then
                    If SharedState.DxfData2(i1, 0) = 1 Then
                        If SharedState.DxfData2(i1, 2) < SharedState.DxfData2(i1, 4) Then
                            DxmaxY = SharedState.DxfData2(i1, 4)
                            DxminY = SharedState.DxfData2(i1, 2)
                        Else
                            DxmaxY = SharedState.DxfData2(i1, 2)
                            DxminY = SharedState.DxfData2(i1, 4)
                        End If
                        If SharedState.DxfData2(i1, 1) < SharedState.DxfData2(i1, 3) Then
                            DxmaxX = SharedState.DxfData2(i1, 3)
                            DxminX = SharedState.DxfData2(i1, 1)
                        Else
                            DxmaxX = SharedState.DxfData2(i1, 1)
                            DxminX = SharedState.DxfData2(i1, 3)
                        End If
                    Else
                        DxmaxY = SharedState.DxfData2(i1, 2)
                        DxminY = SharedState.DxfData2(i1, 2)
                        DxmaxX = SharedState.DxfData2(i1, 1)
                        DxminX = SharedState.DxfData2(i1, 1)
                    End If
                Else
                    If SharedState.DxfData2(i1, 0) = 1 Then
                        If SharedState.DxfData2(i1, 2) < SharedState.DxfData2(i1, 4) Then
                            If DxmaxY < SharedState.DxfData2(i1, 4) Then DxmaxY = SharedState.DxfData2(i1, 4)
                            If DxminY > SharedState.DxfData2(i1, 2) Then DxminY = SharedState.DxfData2(i1, 2)
                        Else
                            If DxmaxY < SharedState.DxfData2(i1, 2) Then DxmaxY = SharedState.DxfData2(i1, 2)
                            If DxminY > SharedState.DxfData2(i1, 4) Then DxminY = SharedState.DxfData2(i1, 4)
                        End If
                        If SharedState.DxfData2(i1, 1) < SharedState.DxfData2(i1, 3) Then
                            If DxmaxX < SharedState.DxfData2(i1, 3) Then DxmaxX = SharedState.DxfData2(i1, 3)
                            If DxminX > SharedState.DxfData2(i1, 1) Then DxminX = SharedState.DxfData2(i1, 1)
                        Else
                            If DxmaxX < SharedState.DxfData2(i1, 1) Then DxmaxX = SharedState.DxfData2(i1, 1)
                            If DxminX > SharedState.DxfData2(i1, 3) Then DxminX = SharedState.DxfData2(i1, 3)
                        End If
                    Else
                        If DxmaxY < SharedState.DxfData2(i1, 2) Then DxmaxY = SharedState.DxfData2(i1, 2)
                        If DxminY > SharedState.DxfData2(i1, 2) Then DxminY = SharedState.DxfData2(i1, 2)
                        If DxmaxX < SharedState.DxfData2(i1, 1) Then DxmaxX = SharedState.DxfData2(i1, 1)
                        If DxminX > SharedState.DxfData2(i1, 1) Then DxminX = SharedState.DxfData2(i1, 1)
                    End If
                End If
            Next

            If SharedState.DXF_GentenIchi = 0 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 1 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 2 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 3 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 4 Then
                DxWidthX_youso = Fix(((DxmaxX + DxminX) * 10) / 2) / 10
                DxfHeightY_youso = Fix(((DxmaxY + DxminY) * 10) / 2) / 10
            End If

            ' Floors 1, 2 and 3 all write these same four fields, so whichever floor or Y-axis
            ' view loaded last owns DxfWidthY and DxfHeightY.
            SharedState.DxfWidthY(0) = DxminX - DxWidthX_youso
            SharedState.DxfWidthY(1) = DxmaxX - DxWidthX_youso
            SharedState.DxfHeightY(0) = DxminY - DxfHeightY_youso
            SharedState.DxfHeightY(1) = DxmaxY - DxfHeightY_youso

            For i1 = 1 To dxfdatanum
                If SharedState.DxfData2(i1, 0) = 1 Then
                    SharedState.DxfData2(i1, 2) = SharedState.DxfData2(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData2(i1, 4) = SharedState.DxfData2(i1, 4) - DxfHeightY_youso
                    SharedState.DxfData2(i1, 1) = SharedState.DxfData2(i1, 1) - DxWidthX_youso
                    SharedState.DxfData2(i1, 3) = SharedState.DxfData2(i1, 3) - DxWidthX_youso
                Else
                    SharedState.DxfData2(i1, 2) = SharedState.DxfData2(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData2(i1, 1) = SharedState.DxfData2(i1, 1) - DxWidthX_youso
                End If
            Next

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
            ' Same steps as floor 1, on DxfData3.
            SharedState.DxfData3count = dxfdatanum

            ' Floor 3 repeats the floor-1 steps on DxfData3. The three floor copies differ only in
            ' the table and count they touch.
            For i1 = 1 To dxfdatanum
                If i1 = 1 Then
                    If SharedState.DxfData3(i1, 0) = 1 Then
                        If SharedState.DxfData3(i1, 2) < SharedState.DxfData3(i1, 4) Then
                            DxmaxY = SharedState.DxfData3(i1, 4)
                            DxminY = SharedState.DxfData3(i1, 2)
                        Else
                            DxmaxY = SharedState.DxfData3(i1, 2)
                            DxminY = SharedState.DxfData3(i1, 4)
                        End If
                        If SharedState.DxfData3(i1, 1) < SharedState.DxfData3(i1, 3) Then
                            DxmaxX = SharedState.DxfData3(i1, 3)
                            DxminX = SharedState.DxfData3(i1, 1)
                        Else
                            DxmaxX = SharedState.DxfData3(i1, 1)
                            DxminX = SharedState.DxfData3(i1, 3)
                        End If
                    Else
                        DxmaxY = SharedState.DxfData3(i1, 2)
                        DxminY = SharedState.DxfData3(i1, 2)
                        DxmaxX = SharedState.DxfData3(i1, 1)
                        DxminX = SharedState.DxfData3(i1, 1)
                    End If
                Else
                    If SharedState.DxfData3(i1, 0) = 1 Then
                        If SharedState.DxfData3(i1, 2) < SharedState.DxfData3(i1, 4) Then
                            If DxmaxY < SharedState.DxfData3(i1, 4) Then DxmaxY = SharedState.DxfData3(i1, 4)
                            If DxminY > SharedState.DxfData3(i1, 2) Then DxminY = SharedState.DxfData3(i1, 2)
                        Else
                            If DxmaxY < SharedState.DxfData3(i1, 2) Then DxmaxY = SharedState.DxfData3(i1, 2)
                            If DxminY > SharedState.DxfData3(i1, 4) Then DxminY = SharedState.DxfData3(i1, 4)
                        End If
                        If SharedState.DxfData3(i1, 1) < SharedState.DxfData3(i1, 3) Then
                            If DxmaxX < SharedState.DxfData3(i1, 3) Then DxmaxX = SharedState.DxfData3(i1, 3)
                            If DxminX > SharedState.DxfData3(i1, 1) Then DxminX = SharedState.DxfData3(i1, 1)
                        Else
                            If DxmaxX < SharedState.DxfData3(i1, 1) Then DxmaxX = SharedState.DxfData3(i1, 1)
                            If DxminX > SharedState.DxfData3(i1, 3) Then DxminX = SharedState.DxfData3(i1, 3)
                        End If
                    Else
                        If DxmaxY < SharedState.DxfData3(i1, 2) Then DxmaxY = SharedState.DxfData3(i1, 2)
                        If DxminY > SharedState.DxfData3(i1, 2) Then DxminY = SharedState.DxfData3(i1, 2)
                        If DxmaxX < SharedState.DxfData3(i1, 1) Then DxmaxX = SharedState.DxfData3(i1, 1)
                        If DxminX > SharedState.DxfData3(i1, 1) Then DxminX = SharedState.DxfData3(i1, 1)
                    End If
                End If
            Next

            If SharedState.DXF_GentenIchi = 0 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 1 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxmaxY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 2 Then
                DxWidthX_youso = Fix(DxminX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 3 Then
                DxWidthX_youso = Fix(DxmaxX * 10) / 10
                DxfHeightY_youso = Fix(DxminY * 10) / 10
            ElseIf SharedState.DXF_GentenIchi = 4 Then
                DxWidthX_youso = Fix(((DxmaxX + DxminX) * 10) / 2) / 10
                DxfHeightY_youso = Fix(((DxmaxY + DxminY) * 10) / 2) / 10
            End If


            SharedState.DxfWidthY(0) = DxminX - DxWidthX_youso
            SharedState.DxfWidthY(1) = DxmaxX - DxWidthX_youso
            SharedState.DxfHeightY(0) = DxminY - DxfHeightY_youso
            SharedState.DxfHeightY(1) = DxmaxY - DxfHeightY_youso

            For i1 = 1 To dxfdatanum
                If SharedState.DxfData3(i1, 0) = 1 Then
                    SharedState.DxfData3(i1, 2) = SharedState.DxfData3(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData3(i1, 4) = SharedState.DxfData3(i1, 4) - DxfHeightY_youso
                    SharedState.DxfData3(i1, 1) = SharedState.DxfData3(i1, 1) - DxWidthX_youso
                    SharedState.DxfData3(i1, 3) = SharedState.DxfData3(i1, 3) - DxWidthX_youso
                Else
                    SharedState.DxfData3(i1, 2) = SharedState.DxfData3(i1, 2) - DxfHeightY_youso
                    SharedState.DxfData3(i1, 1) = SharedState.DxfData3(i1, 1) - DxWidthX_youso
                End If
            Next

        End If


        ' The scratch table is new on each call, so this loop only turns its initial empty entries
        ' into 0. Only rows up to the kept count are copied back, so anything beyond it never
        ' reaches the shared table.
        For i1 = 0 To 1000
            For i2 = 0 To 9
                DxfDataTemp(i1, i2) = 0
            Next
        Next
        ' Reused here as the number of rows kept.
        dxfdatanum = 0

        '長い文字を除外
        If SharedState.AxisDisplay = 1 Then
            ' An empty table has nothing to filter, and its count stays 0.
            If SharedState.DxfDataXcount = 0 Then
            Else
                ' Filtering runs after the extent and shift steps. Labels dropped here have
                ' therefore already widened the extents and moved the origin. DxfCharCount is read
                ' at load time, so raising it later does not bring back labels already dropped.
                For i3 = 1 To SharedState.DxfDataXcount
                    ' Only kind-3 rows are dropped, and only when the label length is at or above
                    ' DxfCharCount. With DxfCharCount 10, a 9-character label stays and a
                    ' 10-character one goes. With DxfCharCount 0 or less, every label goes. Kept
                    ' rows stay in their original order.
                    If SharedState.DxfDataX(i3, 0) = 3 And Len(SharedState.DxfDataX(i3, 6)) >= SharedState.DxfCharCount Then
                    Else
                        ' The kept-row index never runs ahead of the row being read, so it stays
                        ' between 1 and the count. The scratch table therefore always has room,
                        ' even with a full 1000 rows.
                        dxfdatanum = dxfdatanum + 1
                        For i4 = 0 To 9
                            DxfDataTemp(dxfdatanum, i4) = SharedState.DxfDataX(i3, i4)
                        Next
                    End If
                Next
                ' Rows after the new count keep their previous contents in the shared table. Only
                ' the count marks where valid rows end.
                SharedState.DxfDataXcount = dxfdatanum
                ' All ten columns are copied back, so columns 7–9 pass through unchanged.
                For i5 = 1 To SharedState.DxfDataXcount
                    ' Worked case: with four rows where row 2 is a dropped label, rows 1, 3 and 4
                    ' become rows 1, 2 and 3, and the count becomes 3. The old row 4 stays in the
                    ' shared table past the count.
                    For i6 = 0 To 9
                        SharedState.DxfDataX(i5, i6) = DxfDataTemp(i5, i6)
                    Next
                Next
            End If

        ElseIf SharedState.AxisDisplay = 2 Then
            If SharedState.DxfDataYcount = 0 Then
            Else
                ' The Y-axis table is filtered with the same DxfCharCount limit and the same
                ' keep-in-order copy as the X-axis table.
                For i3 = 1 To SharedState.DxfDataYcount
                    If SharedState.DxfDataY(i3, 0) = 3 And Len(SharedState.DxfDataY(i3, 6)) >= SharedState.DxfCharCount Then
                    Else
                        dxfdatanum = dxfdatanum + 1
                        For i4 = 0 To 9
                            DxfDataTemp(dxfdatanum, i4) = SharedState.DxfDataY(i3, i4)
                        Next
                    End If
                Next
                SharedState.DxfDataYcount = dxfdatanum
                For i5 = 1 To SharedState.DxfDataYcount
                    For i6 = 0 To 9
                        SharedState.DxfDataY(i5, i6) = DxfDataTemp(i5, i6)
                    Next
                Next
            End If

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 1 Then
            If SharedState.DxfData1count = 0 Then
            Else
                For i3 = 1 To SharedState.DxfData1count
                    If SharedState.DxfData1(i3, 0) = 3 And Len(SharedState.DxfData1(i3, 6)) >= SharedState.DxfCharCount Then
                    Else
                        dxfdatanum = dxfdatanum + 1
                        For i4 = 0 To 9
                            DxfDataTemp(dxfdatanum, i4) = SharedState.DxfData1(i3, i4)
                        Next
                    End If
                Next
                SharedState.DxfData1count = dxfdatanum
                For i5 = 1 To SharedState.DxfData1count
                    For i6 = 0 To 9
                        SharedState.DxfData1(i5, i6) = DxfDataTemp(i5, i6)
                    Next
                Next
            End If

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 2 Then
            If SharedState.DxfData2count = 0 Then
            Else
                For i3 = 1 To SharedState.DxfData2count
                    If SharedState.DxfData2(i3, 0) = 3 And Len(SharedState.DxfData2(i3, 6)) >= SharedState.DxfCharCount Then
                    Else
                        dxfdatanum = dxfdatanum + 1
                        For i4 = 0 To 9
                            DxfDataTemp(dxfdatanum, i4) = SharedState.DxfData2(i3, i4)
                        Next
                    End If
                Next
                SharedState.DxfData2count = dxfdatanum
                For i5 = 1 To SharedState.DxfData2count
                    For i6 = 0 To 9
                        SharedState.DxfData2(i5, i6) = DxfDataTemp(i5, i6)
                    Next
                Next
            End If

        ElseIf SharedState.AxisDisplay = 0 And SharedState.Kaisu = 3 Then
            If SharedState.DxfData3count = 0 Then
            Else
                For i3 = 1 To SharedState.DxfData3count
                    If SharedState.DxfData3(i3, 0) = 3 And Len(SharedState.DxfData3(i3, 6)) >= SharedState.DxfCharCount Then
                    Else
                        dxfdatanum = dxfdatanum + 1
                        For i4 = 0 To 9
                            DxfDataTemp(dxfdatanum, i4) = SharedState.DxfData3(i3, i4)
                        Next
                    End If
                Next
                SharedState.DxfData3count = dxfdatanum
                For i5 = 1 To SharedState.DxfData3count
                    For i6 = 0 To 9
                        SharedState.DxfData3(i5, i6) = DxfDataTemp(i5, i6)
                    Next
                Next
            End If

        End If

        ' This reset is reached both on the normal path and after the 1000-row cap. The
        ' missing-file and exception paths reset the cursor themselves. ReadChk is not changed
        ' here and stays 2 after a completed load.
        System.Windows.Forms.Cursor.Current = Cursors.Default       ' カーソルをデフォルトにする

    End Sub

#End Region

End Class
End Namespace
