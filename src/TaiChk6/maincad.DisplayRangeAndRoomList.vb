' Handles CAD-form menu commands for a display boundary and for the room-name list. One handler
' deletes CAD line rows that reach outside a rectangle, then recomputes, redraws and reports
' counts. The rectangle is the box spanned by the four boundary segments in KyokaiData when row 1
' column 0 holds 1000, and otherwise a ±DisplayCoords square. A second handler zeroes the boundary
' table, which removes that 1000 marker and so switches deletion to the square. The room-name
' handlers read the file at KihonFolder & MokujiF: one loads its text into an editor panel and
' locks the rest of the form, the other fills a list box line by line.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form-level value; BeginRoomNameEdit sets it to 100 before calling LoadRoomNameText.
    ''' </summary>
    Dim WallSpecMode As Object

    ''' <summary>
    ''' Clears every CAD row with an endpoint outside the active display range, then reports how
    ''' many rows were cleared and how the corner counts changed. Only a sender Tag of 1 does any
    ''' work.
    ''' </summary>
    Private Sub SaveWithBoundaryCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示座標範囲外削除ToolStripMenuItem.Click
        Dim clm_cnt, scan_line, Ktmp As Integer
        Dim del_count As Integer = 0
        Dim Ka4cnt, Ka3cnt As Integer
        Dim kyokaiseiXMAX, kyokaiseiXMIN, kyokaiseiYMAX, kyokaiseiYMIN As Single
        Ka4cnt = 0
        Ka3cnt = 0
        kyokaiseiXMAX = 0
        kyokaiseiXMIN = 0
        kyokaiseiYMAX = 0
        kyokaiseiYMIN = 0

        '角閉合カウント
        Ka4cnt = Kaku4Count
        ' Snapshot of the corner counts before deletion; after ProcessCadData runs, the
        ' differences from the current counts are what the reports show.
        Ka3cnt = Kaku3Count

        '件数なしの場合、終了
        If LineCount = 0 Then Exit Sub

        ' While HozonCHK is set, the user must confirm first; answering No leaves all data
        ' untouched.
        If HozonCHK = True Then
            If MessageBox.Show(umekoms.modori, umekoms.teikyou1, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        ' Tag 2 changes nothing but still falls through to the undo-disabling lines at the end.
        Select Case sender.Tag
            Case 1
                ' Turns the range line on and redraws so the user sees the area before deciding;
                ' turning it on here stays in effect even if the user then cancels.
                If 表示座標範囲線表示ToolStripMenuItem.Checked = False Then
                    表示座標範囲線表示ToolStripMenuItem.Checked = True
                    GamenSaihyoji()

                    If MessageBox.Show(umekoms.gamen, umekoms.teikyou1, MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub

                End If

                ' Final confirmation defaults to Button2 (No), so pressing Enter cancels the
                ' deletion.
                If MessageBox.Show(umekoms.j0617, umekoms.teikyou1, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

                '図面基準・圧縮ありの場合
                If KyokaiData(1, 0) = 1000 Then

                    ' Builds the bounding box of boundary rows 1-4, each holding x1,y1,x2,y2 in
                    ' columns 1-4. Example: row 1 (0,0)-(1000,0) seeds X 0..1000, Y 0..0; row 2
                    ' (1000,0)-(1000,800) widens Y to 0..800.
                    For clm_cnt = 1 To 4
                        ' The first pass seeds min and max from row 1's start point; without the
                        ' seed the zero initial values would always be inside the box.
                        If clm_cnt = 1 Then
                            kyokaiseiXMAX = Val(KyokaiData(1, 1))
                            kyokaiseiXMIN = Val(KyokaiData(1, 1))
                            kyokaiseiYMAX = Val(KyokaiData(1, 2))
                            kyokaiseiYMIN = Val(KyokaiData(1, 2))

                            If kyokaiseiXMAX < Val(KyokaiData(1, 3)) Then kyokaiseiXMAX = Val(KyokaiData(1, 3))
                            If kyokaiseiXMIN > Val(KyokaiData(1, 3)) Then kyokaiseiXMIN = Val(KyokaiData(1, 3))
                            If kyokaiseiYMAX < Val(KyokaiData(1, 4)) Then kyokaiseiYMAX = Val(KyokaiData(1, 4))
                            If kyokaiseiYMIN > Val(KyokaiData(1, 4)) Then kyokaiseiYMIN = Val(KyokaiData(1, 4))
                        Else
                            If kyokaiseiXMAX < Val(KyokaiData(clm_cnt, 1)) Then kyokaiseiXMAX = Val(KyokaiData(clm_cnt, 1))
                            If kyokaiseiXMIN > Val(KyokaiData(clm_cnt, 1)) Then kyokaiseiXMIN = Val(KyokaiData(clm_cnt, 1))

                            If kyokaiseiXMAX < Val(KyokaiData(clm_cnt, 3)) Then kyokaiseiXMAX = Val(KyokaiData(clm_cnt, 3))
                            If kyokaiseiXMIN > Val(KyokaiData(clm_cnt, 3)) Then kyokaiseiXMIN = Val(KyokaiData(clm_cnt, 3))

                            If kyokaiseiYMAX < Val(KyokaiData(clm_cnt, 2)) Then kyokaiseiYMAX = Val(KyokaiData(clm_cnt, 2))
                            If kyokaiseiYMIN > Val(KyokaiData(clm_cnt, 2)) Then kyokaiseiYMIN = Val(KyokaiData(clm_cnt, 2))

                            If kyokaiseiYMAX < Val(KyokaiData(clm_cnt, 4)) Then kyokaiseiYMAX = Val(KyokaiData(clm_cnt, 4))
                            If kyokaiseiYMIN > Val(KyokaiData(clm_cnt, 4)) Then kyokaiseiYMIN = Val(KyokaiData(clm_cnt, 4))
                        End If
                    Next

                    del_count = 0
                    Ktmp = 0

                    ' Scans rows 0 through LineCount inclusive. A single endpoint outside the box
                    ' clears the whole row; the comparisons are strict, so a point exactly on an
                    ' edge is kept.
                    For scan_line = 0 To LineCount
                        If (Val(CadData(scan_line, 1)) > kyokaiseiXMAX Or Val(CadData(scan_line, 1)) < kyokaiseiXMIN) _
                        OrElse (Val(CadData(scan_line, 3)) > kyokaiseiXMAX Or Val(CadData(scan_line, 3)) < kyokaiseiXMIN) _
                        OrElse (Val(CadData(scan_line, 2)) > kyokaiseiYMAX Or Val(CadData(scan_line, 2)) < kyokaiseiYMIN) _
                        OrElse (Val(CadData(scan_line, 4)) > kyokaiseiYMAX Or Val(CadData(scan_line, 4)) < kyokaiseiYMIN) Then
                            del_count = del_count + 1
                            ' Ktmp counts only cleared rows whose type code in column 0 is none of
                            ' 2, 10, 21, 5 or 51; del_count counts every cleared row.
                            If CadData(scan_line, 0) = 2 Or CadData(scan_line, 0) = 10 Or CadData(scan_line, 0) = 21 _
                            Or CadData(scan_line, 0) = 5 Or CadData(scan_line, 0) = 51 Then
                            Else
                                Ktmp = Ktmp + 1
                            End If
                            ' The row is zeroed in place, type code included, rather than removed,
                            ' so later rows keep their indexes.
                            For clm_cnt = 0 To 15
                                CadData(scan_line, clm_cnt) = 0
                            Next
                        End If
                    Next

                    '図面基準・圧縮なしの場合
                Else
                    del_count = 0
                    Ktmp = 0

                    For scan_line = 0 To LineCount
                        ' Without the marker the range is a square centred on the origin. Example:
                        ' with DisplayCoords 5000, a row whose y2 is -5200 has Abs 5200 > 5000 and
                        ' is cleared.
                        If Math.Abs(CadData(scan_line, 1)) > DisplayCoords _
                        Or Math.Abs(CadData(scan_line, 2)) > DisplayCoords _
                        Or Math.Abs(CadData(scan_line, 3)) > DisplayCoords _
                        Or Math.Abs(CadData(scan_line, 4)) > DisplayCoords Then
                            del_count = del_count + 1
                            If CadData(scan_line, 0) = 2 Or CadData(scan_line, 0) = 10 Or CadData(scan_line, 0) = 21 _
                            Or CadData(scan_line, 0) = 5 Or CadData(scan_line, 0) = 51 Then
                            Else
                                Ktmp = Ktmp + 1
                            End If
                            For clm_cnt = 0 To 15
                                CadData(scan_line, clm_cnt) = 0
                            Next
                        End If
                    Next
                End If

                ' Sets the flag and runs ProcessCadData before redrawing, so the corner counts
                ' compared below are the values after that call.
                HozonCHK = True
                Call ProcessCadData()
                Call GamenSaihyoji()  '再表示

                ' No rows cleared gives one message; otherwise the row count, square-corner and
                ' triangle-corner reports follow in turn.
                If del_count = 0 Then
                    MessageBox.Show(umekoms.j0618, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    If Ktmp = 0 Then
                        MessageBox.Show("表示座標範囲外の柱データはありませんでした。" & umekoms.j0619, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(umekoms.j0619 & CStr(Ktmp) & umekoms.j0620, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    ' Equal counts give the unchanged message; otherwise the snapshot minus the
                    ' current count is shown.
                    If Ka4cnt = Kaku4Count Then
                        MessageBox.Show(umekoms.j0621, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(umekoms.j0622 & CStr(Ka4cnt - Kaku4Count) & umekoms.j0620, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    If Ka3cnt = Kaku3Count Then
                        MessageBox.Show(umekoms.j0623, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(umekoms.j0624 & CStr(Ka3cnt - Kaku3Count) & umekoms.j0620, umekoms.shohou, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Case 2
        End Select

        戻るToolStripMenuItem.Enabled = False
        ' Undo is disabled after a deletion; any earlier Exit Sub skips these two lines.
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Removes the drawing-based boundary once the user confirms; the command is refused when no
    ''' boundary marker is present.
    ''' </summary>
    Private Sub ResetBoundaryData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示座標範囲線削除ToolStripMenuItem.Click
        Dim scan_line As Integer
        Dim scan_clm As Integer
        ' 1000 in row 1 column 0 marks a boundary defined by the drawing.
        If KyokaiData(1, 0) <> 1000 Then
            MessageBox.Show(umekoms.j0625, umekoms.shohou, MessageBoxButtons.OK,
            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If 表示座標範囲線表示ToolStripMenuItem.Checked = False Then
            表示座標範囲線表示ToolStripMenuItem.Checked = True
            GamenSaihyoji()
        End If

        If MessageBox.Show(umekoms.teikyou2, umekoms.teikyou1, MessageBoxButtons.YesNo,
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Zeroing rows 0-4, columns 0-4 also clears the marker, so a later range deletion uses the
        ' ±DisplayCoords test and this command is refused until a new boundary exists.
        For scan_line = 0 To 4
            For scan_clm = 0 To 4
                KyokaiData(scan_line, scan_clm) = 0
            Next
        Next

        表示座標範囲線表示ToolStripMenuItem.Checked = True
        表示座標範囲線表示ToolStripMenuItem.Enabled = True
        表示座標範囲線削除ToolStripMenuItem.Enabled = False
        ' Sets HozonCHK so the change counts as unsaved, then redraws without the boundary.
        HozonCHK = True
        GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Opens the room-name editor panel with the file text loaded and disables the form's other
    ''' controls while it is shown.
    ''' </summary>
    Private Sub BeginRoomNameEdit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 室名リストの修正ToolStripMenuItem.Click
        Dim Fchk As String = ""
        Dim serch1, serch2 As Integer
        serch1 = 0
        serch2 = 0

        Label344.Visible = False
        Label345.Visible = False
        Label346.Visible = False
        Label347.Visible = False
        Label348.Visible = False
        Label349.Visible = False
        Text部屋名編集.Text = ""
        ' Dir returns an empty string when the file is missing, so nothing is loaded or disabled
        ' in that case.
        If Dir(KihonFolder & MokujiF) = "" Then
            MessageBox.Show(umekoms.j0326, umekoms.error1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Set before LoadRoomNameText runs, which fills Text部屋名編集.
        WallSpecMode = 100
        Call LoadRoomNameText()
        ' Drops the last two characters of the loaded text. An empty file leaves the text empty.
        Text部屋名編集.Text = Strings.Left(Text部屋名編集.Text, Math.Max(0, Len(Text部屋名編集.Text) - 2))

        ' Appends each of the two fixed entries, separated by ・, only when it is absent. Example:
        ' "居間・台所" becomes "居間・台所・部屋面積・吹き抜け".
        If InStr(Text部屋名編集.Text, "・部屋面積") = 0 Then
            serch1 = 1
        End If
        If InStr(Text部屋名編集.Text, "吹き抜け") = 0 Then
            serch2 = 1
        End If
        If serch1 = 1 And serch2 = 1 Then
            Text部屋名編集.Text = Text部屋名編集.Text & "・部屋面積・吹き抜け"
        ElseIf serch1 = 1 Then
            Text部屋名編集.Text = Text部屋名編集.Text & "・部屋面積"
        ElseIf serch2 = 1 Then
            Text部屋名編集.Text = Text部屋名編集.Text & "・吹き抜け"
        End If
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Processes pending window messages after the menus are disabled and before the panels and
        ' toolbar are.
        Application.DoEvents()
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        Button接合金物一覧.Enabled = False
        ToolStrip1.Enabled = False

        main_bord.Enabled = False

        Label99.Text = umekoms.ok
        Label99.Top = 8
        Text部屋名編集.Top = 26

        ' Centres the panel horizontally with a 3-pixel shift left. Example: form width 1200 and
        ' panel width 600 give Left = 297.
        Panel部屋名編集.Left = Int((Me.Width - Panel部屋名編集.Width) / 2 - 3)
        Panel部屋名編集.Top = 70
        Panel部屋名編集.Visible = True
    End Sub

    ''' <summary>
    ''' Refills the room list from the file; it has no Handles clause here.
    ''' </summary>
    Private Sub LoadRoomList(ByVal sender As System.Object, ByVal e As System.EventArgs)
        List室名一覧.Items.Clear()
        If Dir(KihonFolder & MokujiF) = "" Then
            MessageBox.Show(umekoms.j0326, umekoms.error1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The file number lives in the form field _fileNumber, which other members of the class
        ' may also use.
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, KihonFolder & MokujiF, OpenMode.Input)
        ' A blank first entry puts the file's first line at index 1.
        List室名一覧.Items.Add("")
        Do While Not EOF(_fileNumber)
            List室名一覧.Items.Add(LineInput(_fileNumber))
        Loop
        FileClose(_fileNumber)
        ' The text from Messages.ifj() and a closing blank line follow the file lines.
        List室名一覧.Items.Add(Messages.ifj())
        List室名一覧.Items.Add("")
    End Sub
End Class
End Namespace
