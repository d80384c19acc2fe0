' Two routines work on the module's shared state. サンプルファイル読込 loads a sample text into maincad's
' text box from a binary file, reading the copy in KihonFolder first. If that copy fails to read,
' or is absent, it copies the file from the startup folder into KihonFolder and reads it again.
' GentenIDOALL adds the offsets GentenIDOX and GentenIDOY in place to the coordinates held in the
' shared arrays and tables. Which arrays it changes depends on the back-data menu check,
' GenTenIDO_AllCHK and the current floor number Kaisu.
Imports System.Math
Imports System.Convert
Imports System.IO
Namespace StructuralCalc
Partial Module SharedState


    '線分データ数

    '図心座標計算+XY座標移動


    '振れ止めの本数

    'セットバックの始点

    '移動ボタンが押された回数
    '住所配列の行数


    '伏図の数：DxfData1Count


    'Dxf・Cad連番、線種タイプ、始点XY、終点XY、梁サイズ、芯々間隔長さ斜め角度"、連番、手摺データも含む
    '住所配列

    Public Sub サンプルファイル読込()
        ' The name comes once from nmm() and is reused for both folders, the copy step and every
        ' message, so both folders must hold the file under the same name.
        Dim FileName As String

        ' FileGet fills this eleven-slot array from the binary file, but only slot 0 is placed in
        ' the text box.
        Dim TengiAll(10) As Object

        Dim filenum As Integer
        ' From here on, a failed read of the stored copy jumps to err_. Failures in the
        ' startup-folder copy below jump to err2_.
        On Error GoTo err_

        ' Clearing first means the box stays empty when neither copy can be loaded.
        maincad.Text地盤基礎サンプル.Text = ""

        FileName = nmm()
        ' Dir returns an empty string when nothing matches, so the stored copy is read only if it
        ' exists. The folder and name are joined directly, so KihonFolder must end with its own
        ' separator.
        If Dir(KihonFolder & FileName) <> "" Then
            ' FreeFile supplies an unused file number. The same variable is closed in both error
            ' paths.
            filenum = FreeFile()
            FileOpen(filenum, KihonFolder & FileName, OpenMode.Binary, OpenAccess.Read)
            FileGet(filenum, TengiAll)
            FileClose(filenum)
            ' Returning here on success keeps the startup-folder copy from overwriting the stored
            ' one.
            maincad.Text地盤基礎サンプル.Text = TengiAll(0)
            Exit Sub
' This label sits inside the If, so it is reached only by the error jump from the read above.
err_:
            FileClose(filenum)
            MessageBox.Show(FileName & nmn() & FileName & nmo() & FileName & nmp(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Deleting the stored file that failed to read lets the code fall through to the
            ' startup-folder copy below, which replaces it.
            File.Delete(KihonFolder & FileName)
        End If
        ' GoTo -1 clears the error still active from err_, so the err2_ handler installed next can
        ' trap new errors.
        On Error GoTo -1
        On Error GoTo err2_


        ' This fallback runs after a deleted bad copy, or when no stored copy existed.
        If Dir(Application.StartupPath & FileName) <> "" Then
            ' File.Copy is told to overwrite an existing target. The flag chooses which copy
            ' routine replaces the file in KihonFolder.
            If FozonHenkoChk2 = True Then
                File.Copy(Application.StartupPath & FileName, KihonFolder & FileName, True)
            Else
                FileCopy(Application.StartupPath & FileName, KihonFolder & FileName)
            End If

            ' The text is read back from the new copy in KihonFolder, not from the startup folder.
            filenum = FreeFile()
            FileOpen(filenum, KihonFolder & FileName, OpenMode.Binary, OpenAccess.Read)
            FileGet(filenum, TengiAll)
            FileClose(filenum)
            maincad.Text地盤基礎サンプル.Text = TengiAll(0)
            Exit Sub
        End If
        ' Reached when no copy could be loaded from either folder, and at err2_ when the
        ' startup-folder copy failed to read; FileClose leaves an unopened number alone.
err2_:
        FileClose(filenum)
        ' The message comes from nmq() with the same caption source as the err_ message.
        MessageBox.Show(nmq(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' The offsets are added to stored values, not set as absolute positions. Calling this twice
    ''' with the same offsets moves everything twice, and nothing here resets GentenIDOX or
    ''' GentenIDOY.
    ''' </summary>
    Public Sub GentenIDOALL()
        Dim i As Integer
        Dim j As Integer

        ' With back data shown, only DxfData1 to DxfData3 change. Otherwise the CAD, grid, address
        ' and section-table data change instead.
        If maincad.バックデータ表示ToolStripMenuItem.Checked = True Then

            ' When True, every floor's data moves. When False, only the floor selected by Kaisu
            ' moves.
            If GenTenIDO_AllCHK = True Then
                '全線図心座標計算+XY座標移動

                If DxfData1count > 0 Then
                    ' Rows run from 1, so row 0 is never shifted. Column 0 picks the layout: type
                    ' 1 moves a start pair in columns 1–2 and an end pair in columns 3–4. For
                    ' example, start (100,200) and end (300,200) with offsets (10,-5) become
                    ' (110,195) and (310,195). Rows of any other type are left as they are.
                    For i = 1 To DxfData1count
                        'DxfData1(i, 0)タイプ、始点XY、終点XY、梁サイズ、芯々間隔長さ斜め角度"、連番、手摺データも含む

                        If DxfData1(i, 0) = 1 Then
                            DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                            DxfData1(i, 3) = DxfData1(i, 3) + GentenIDOX
                            DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY
                            DxfData1(i, 4) = DxfData1(i, 4) + GentenIDOY

                        ElseIf DxfData1(i, 0) = 2 Then
                            ' Type 2 rows carry a single XY pair, so only columns 1 and 2 move.
                            DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                            DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY


                        ElseIf DxfData1(i, 0) = 3 Then
                            ' Type 3 rows are handled the same way as type 2.
                            DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                            DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY

                        End If
                    Next i

                End If

                ' Same type rules as DxfData1, applied to the second set.
                If DxfData2count > 0 Then
                    For i = 1 To DxfData2count
                        'DxfData2(i, 0)タイプ、始点XY、終点XY、梁サイズ、芯々間隔長さ斜め角度"、連番、手摺データも含む

                        If DxfData2(i, 0) = 1 Then
                            DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                            DxfData2(i, 3) = DxfData2(i, 3) + GentenIDOX
                            DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY
                            DxfData2(i, 4) = DxfData2(i, 4) + GentenIDOY

                        ElseIf DxfData2(i, 0) = 2 Then
                            DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                            DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY


                        ElseIf DxfData2(i, 0) = 3 Then
                            DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                            DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY

                        End If
                    Next i
                End If

                ' Same type rules again, applied to the third set.
                If DxfData3count > 0 Then

                    For i = 1 To DxfData3count

                        If DxfData3(i, 0) = 1 Then
                            DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                            DxfData3(i, 3) = DxfData3(i, 3) + GentenIDOX
                            DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY
                            DxfData3(i, 4) = DxfData3(i, 4) + GentenIDOY

                        ElseIf DxfData3(i, 0) = 2 Then
                            DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                            DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY


                        ElseIf DxfData3(i, 0) = 3 Then
                            DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                            DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY

                        End If
                    Next i
                End If


            Else
                ' Kaisu values 1, 2 and 3 select DxfData1, 2 and 3. Any other value moves nothing.
                If Kaisu = 1 Then
                    '1階
                    If DxfData1count > 0 Then
                        For i = 1 To DxfData1count
                            'DxfData1(i, 0)タイプ、始点XY、終点XY、梁サイズ、芯々間隔長さ斜め角度"、連番、手摺データも含む

                            If DxfData1(i, 0) = 1 Then
                                DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                                DxfData1(i, 3) = DxfData1(i, 3) + GentenIDOX
                                DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY
                                DxfData1(i, 4) = DxfData1(i, 4) + GentenIDOY

                            ElseIf DxfData1(i, 0) = 2 Then
                                DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                                DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY


                            ElseIf DxfData1(i, 0) = 3 Then
                                DxfData1(i, 1) = DxfData1(i, 1) + GentenIDOX
                                DxfData1(i, 2) = DxfData1(i, 2) + GentenIDOY

                            End If
                        Next i

                    End If
                ElseIf Kaisu = 2 Then
                    '2階
                    If DxfData2count > 0 Then
                        For i = 1 To DxfData2count
                            'DxfData2(i, 0)タイプ、始点XY、終点XY、梁サイズ、芯々間隔長さ斜め角度"、連番、手摺データも含む

                            If DxfData2(i, 0) = 1 Then
                                DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                                DxfData2(i, 3) = DxfData2(i, 3) + GentenIDOX
                                DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY
                                DxfData2(i, 4) = DxfData2(i, 4) + GentenIDOY

                            ElseIf DxfData2(i, 0) = 2 Then
                                DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                                DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY


                            ElseIf DxfData2(i, 0) = 3 Then
                                DxfData2(i, 1) = DxfData2(i, 1) + GentenIDOX
                                DxfData2(i, 2) = DxfData2(i, 2) + GentenIDOY

                            End If
                        Next i
                    End If
                ElseIf Kaisu = 3 Then
                    '屋根
                    If DxfData3count > 0 Then

                        For i = 1 To DxfData3count

                            If DxfData3(i, 0) = 1 Then
                                DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                                DxfData3(i, 3) = DxfData3(i, 3) + GentenIDOX
                                DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY
                                DxfData3(i, 4) = DxfData3(i, 4) + GentenIDOY

                            ElseIf DxfData3(i, 0) = 2 Then
                                DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                                DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY


                            ElseIf DxfData3(i, 0) = 3 Then
                                DxfData3(i, 1) = DxfData3(i, 1) + GentenIDOX
                                DxfData3(i, 2) = DxfData3(i, 2) + GentenIDOY

                            End If
                        Next i
                    End If
                End If
            End If


        Else


            If GenTenIDO_AllCHK = True Then
                '全線図心座標計算+XY座標移動

                If LineCount <> 0 Then


                    ' Every CadData row moves at both ends, whatever its type or floor.
                    For i = 1 To LineCount
                        'TengiAllData(No, 0)線分のタイプ、No、始点X、始点Y、終点X、終点Y、梁サイズ、芯幅、長さ、斜め角度"、階数、結果の順。
                        '始点と終点X,Yの座標のみ図心座標計算+XY座標移動を行う

                        '  TengiAllData(No, 0)線分のタイプ、No、始点X、始点Y、終点X、終点Y、梁サイズ、芯幅、長さ、斜め角度"、階数、1(連番)、結果の順。
                        CadData(i, 1) = CadData(i, 1) + GentenIDOX
                        CadData(i, 3) = CadData(i, 3) + GentenIDOX
                        CadData(i, 2) = CadData(i, 2) + GentenIDOY
                        CadData(i, 4) = CadData(i, 4) + GentenIDOY

                    Next i

                End If

                If SinCount <> 0 Then
                    '芯

                    For i = 1 To SinCount

                        ' Type 1 rows get only the X offset and type 2 rows only the Y offset. For
                        ' example, type 1 row (1, 500, 0, 500, 900) with offsets (10,20) becomes
                        ' (1, 510, 0, 510, 900).
                        If SinData(i, 0) = 1 Then
                            SinData(i, 1) = SinData(i, 1) + GentenIDOX
                            SinData(i, 3) = SinData(i, 3) + GentenIDOX

                        ElseIf SinData(i, 0) = 2 Then
                            SinData(i, 2) = SinData(i, 2) + GentenIDOY
                            SinData(i, 4) = SinData(i, 4) + GentenIDOY

                        End If
                    Next i

                End If

                ' Every diagonal row moves at both ends, whatever its type.
                If NanameSinCount <> 0 Then
                    '斜め芯
                    For i = 1 To NanameSinCount
                        '斜め芯データ(0)タイプ,(1)始点x,(2)始点y,(3)終点x,(4)終点y
                        NanameSinData(i, 1) = NanameSinData(i, 1) + GentenIDOX
                        NanameSinData(i, 3) = NanameSinData(i, 3) + GentenIDOX
                        NanameSinData(i, 2) = NanameSinData(i, 2) + GentenIDOY
                        NanameSinData(i, 4) = NanameSinData(i, 4) + GentenIDOY

                    Next i

                End If

                ' Every JusokuData row moves at both ends.
                If JusokuCount <> 0 Then


                    '住所データ作成
                    For i = 1 To JusokuCount


                        JusokuData(i, 1) = JusokuData(i, 1) + GentenIDOX
                        JusokuData(i, 3) = JusokuData(i, 3) + GentenIDOX
                        JusokuData(i, 2) = JusokuData(i, 2) + GentenIDOY
                        JusokuData(i, 4) = JusokuData(i, 4) + GentenIDOY


                    Next i

                End If


                ' For Kaisu 1 or 2, both floor tables move together. For Kaisu 3, neither moves.
                ' Row 0 at columns 2 onward holds SetugoTenX X values, and column 0 at rows 2
                ' onward holds SetugoTenY Y values. Cells 0 and 1 are skipped.
                If Kaisu = 1 Or Kaisu = 2 Then

                    '基礎梁の断面表を移動
                    For i = 0 To SetugoTenX - 1
                        ' Val parses the stored cell, so "1820" with offset 10 becomes 1830. Text
                        ' that does not start with a number reads as 0 before the offset is added.
                        Table3Result1(i + 2, 0) = Val(Table3Result1(i + 2, 0)) + GentenIDOX
                        Table3Result2(i + 2, 0) = Val(Table3Result2(i + 2, 0)) + GentenIDOX
                    Next i

                    For j = 0 To SetugoTenY - 1
                        Table3Result1(0, j + 2) = Val(Table3Result1(0, j + 2)) + GentenIDOY
                        Table3Result2(0, j + 2) = Val(Table3Result2(0, j + 2)) + GentenIDOY

                    Next j


                End If

            Else
                '全線図心座標計算+XY座標移動
                If LineCount <> 0 Then


                    For i = 1 To LineCount
                        'TengiAllData(No, 0)線分のタイプ、No、始点X、始点Y、終点X、終点Y、梁サイズ、芯幅、長さ、斜め角度"、階数、結果の順。
                        '始点と終点X,Yの座標のみ図心座標計算+XY座標移動を行う

                        '  TengiAllData(No, 0)線分のタイプ、No、始点X、始点Y、終点X、終点Y、梁サイズ、芯幅、長さ、斜め角度"、階数、1(連番)、結果の順。
                        If CadData(i, 8) = Kaisu Then
                            CadData(i, 1) = CadData(i, 1) + GentenIDOX
                            CadData(i, 3) = CadData(i, 3) + GentenIDOX
                            CadData(i, 2) = CadData(i, 2) + GentenIDOY
                            CadData(i, 4) = CadData(i, 4) + GentenIDOY
                        End If

                    Next i

                End If

                ' Grid and diagonal-grid data move only when floor 1 is selected, so shifting
                ' floor 2 or 3 alone leaves the grid where it was.
                If Kaisu = 1 Then


                    If SinCount <> 0 Then
                        '芯

                        For i = 1 To SinCount

                            If SinData(i, 0) = 1 Then
                                SinData(i, 1) = SinData(i, 1) + GentenIDOX
                                SinData(i, 3) = SinData(i, 3) + GentenIDOX

                            ElseIf SinData(i, 0) = 2 Then
                                SinData(i, 2) = SinData(i, 2) + GentenIDOY
                                SinData(i, 4) = SinData(i, 4) + GentenIDOY

                            End If
                        Next i

                    End If

                    If NanameSinCount <> 0 Then
                        '斜め芯
                        For i = 1 To NanameSinCount
                            '斜め芯データ(0)タイプ,(1)始点x,(2)始点y,(3)終点x,(4)終点y
                            NanameSinData(i, 1) = NanameSinData(i, 1) + GentenIDOX
                            NanameSinData(i, 3) = NanameSinData(i, 3) + GentenIDOX
                            NanameSinData(i, 2) = NanameSinData(i, 2) + GentenIDOY
                            NanameSinData(i, 4) = NanameSinData(i, 4) + GentenIDOY

                        Next i

                    End If

                End If

                If JusokuCount <> 0 Then


                    '住所データ作成
                    For i = 1 To JusokuCount

                        ' The same column-8 floor filter as CadData keeps other floors' address
                        ' rows fixed.
                        If JusokuData(i, 8) = Kaisu Then
                            JusokuData(i, 1) = JusokuData(i, 1) + GentenIDOX
                            JusokuData(i, 3) = JusokuData(i, 3) + GentenIDOX
                            JusokuData(i, 2) = JusokuData(i, 2) + GentenIDOY
                            JusokuData(i, 4) = JusokuData(i, 4) + GentenIDOY
                        End If

                    Next i

                End If


                ' Each floor moves only its own table: Table3Result1 for floor 1, Table3Result2
                ' for floor 2. Floor 3 has no table to move.
                If Kaisu = 1 Then
                    '基礎梁の断面表を移動
                    For i = 0 To SetugoTenX - 1
                        Table3Result1(i + 2, 0) = Val(Table3Result1(i + 2, 0)) + GentenIDOX

                    Next i

                    For j = 0 To SetugoTenY - 1
                        Table3Result1(0, j + 2) = Val(Table3Result1(0, j + 2)) + GentenIDOY

                    Next j
                ElseIf Kaisu = 2 Then


                    '基礎梁の断面表を移動
                    For i = 0 To SetugoTenX - 1
                        ' The same Val parsing and offset as in the all-floors case, applied to
                        ' the floor 2 table alone.
                        Table3Result2(i + 2, 0) = Val(Table3Result2(i + 2, 0)) + GentenIDOX

                    Next i

                    For j = 0 To SetugoTenY - 1
                        Table3Result2(0, j + 2) = Val(Table3Result2(0, j + 2)) + GentenIDOY

                    Next j

                End If
            End If


        End If
    End Sub


End Module
End Namespace
