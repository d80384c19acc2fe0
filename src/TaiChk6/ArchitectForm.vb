' Dialog that keeps a list of up to 100 records in a binary file under KihonFolder, and copies one
' record's nine text fields to and from maincad's text boxes. On load, ReadOfficeFile fills the
' flat array SekeiWW, which is unpacked into the 100-by-10 grid SEKEI, with record n, field m at
' slot n*10+m. SekeiNO holds the record count and HenNo the 1-based position on show, where 0
' means no record is selected. Adding, editing and deleting change SEKEI, repack it into SekeiWW
' and rewrite the whole file; 選択 copies the fields back to maincad and closes. Up, Down and Enter
' move focus round the nine boxes in a fixed ring.
Imports StructuralCalc
Namespace TaiChk6
Public Class sekeisya

#Region "変数の設定"
    ''' <summary>
    ''' Rows are records kept contiguous from row 0; columns 0 to 8 hold the nine text boxes in a
    ''' fixed order, and column 9 is copied to and from the file but no control reads or writes it.
    ''' </summary>
    Dim SEKEI(99, 9) As String '設計事登録データ
    Dim SEKEIW(99, 9) As String 'ファイル作業用
    Dim SEKEIFile As String
    ''' <summary>
    ''' Indexes 0 to 1000, so there are 1001 slots; slots 0 to 999 mirror the grid row by row, and
    ''' slot 1000 is only ever cleared, in the delete handler.
    ''' </summary>
    Dim SekeiWW(1000) As String
    ''' <summary>
    ''' Declared As Object, so the arithmetic and comparisons on it are late-bound; a row counts as
    ''' a record while any of its fields 0 to 8 is non-empty.
    ''' </summary>
    Dim SekeiNO As Object '総数
    ''' <summary>
    ''' SEKEI row HenNo-1 is the record shown; 0 means the form's fields match no record, and edit
    ''' and delete are disabled then.
    ''' </summary>
    Dim HenNo As Object '変更、削除対象Ｎｏ
    ''' <summary>
    ''' Set by the Enter handler when focus arrives while a mouse button is down, and cleared by the
    ''' next MouseDown handler once it has used it.
    ''' </summary>
    Dim Changechk As Boolean = False
    ''' <summary>
    ''' Set by ReadOfficeFile when reading failed and the file was deleted, so Load falls to the
    ''' unregistered state.
    ''' </summary>
    Dim Deletechk As Boolean = False
    Private Sub ArchitectForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォーム中央表示
        Me.Left = Int(maincad.Left + (maincad.Width - Me.Width) / 2)
        Me.Top = maincad.Top + 100
        ' FormClosing sets this back to False and restores Timer2, so the two handlers must stay
        ' paired.
        SekeiFormChk = True
        maincad.Timer2.Enabled = False
        Text郵便番号.Text = maincad.Text設計郵便.Text
        Text住所１.Text = maincad.Text設計住所１.Text
        Text住所２.Text = maincad.Text設計住所２.Text
        Text事務所登録.Text = maincad.Text設計事登録.Text
        Text事務所名１.Text = maincad.ProjectNameTextBox1.Text
        Text事務所名２.Text = maincad.ProjectNameTextBox2.Text
        Text資格.Text = maincad.Text設計資格.Text
        Text氏名.Text = maincad.Text設計氏名.Text
        Text電話番号.Text = maincad.Text設計電話.Text

        ' Reset first so that the missing-file path shows a count of 0.
        SekeiNO = 0
        '事務所ファイル開く
        If Dir(KihonFolder & SekeiJimusyo, vbNormal) = "" Then
            MessageBox.Show("「Sekeijimusyo.Dat」が見つかりません。" & vbCrLf & "「BH_touyou.exe」を起動して「設計事務所」登録メニューから、登録を行ってください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            'ファイルから事務所データを読み込む
            Deletechk = False
            ReadOfficeFile()
            If Deletechk = True Then    'フラグ
                GoTo Label0    'ファイル情報が異常な場合は未登録として表示
            End If
            Dim nn, mm As Integer
            ' Starting at 100 lets a full grid with no empty row count as 100. Otherwise the first
            ' row with fields 0 to 8 all empty sets the count: for rows 0 to 2 filled and row 3
            ' empty, SekeiNO becomes 3, and any rows after that gap are ignored.
            SekeiNO = 100
            For nn = 0 To 99
                For mm = 0 To 9
                    SEKEI(nn, mm) = SekeiWW(nn * 10 + mm)
                Next
                If SEKEI(nn, 0) = "" And SEKEI(nn, 1) = "" And SEKEI(nn, 2) = "" And SEKEI(nn, 3) = "" And SEKEI(nn, 4) = "" And SEKEI(nn, 5) = "" And SEKEI(nn, 6) = "" And SEKEI(nn, 7) = "" And SEKEI(nn, 8) = "" Then
                    SekeiNO = nn
                    Exit For
                End If
            Next
            ' Looks for a record equal on all nine fields to what maincad currently holds; a match
            ' in row 4 shows as 5/SekeiNO.
            For nn = 0 To SekeiNO - 1
                If SEKEI(nn, 0) = Text郵便番号.Text And SEKEI(nn, 1) = Text住所１.Text And SEKEI(nn, 2) = Text住所２.Text And SEKEI(nn, 3) = Text事務所登録.Text And SEKEI(nn, 4) = Text事務所名１.Text And SEKEI(nn, 5) = Text事務所名２.Text And SEKEI(nn, 6) = Text資格.Text And SEKEI(nn, 7) = Text氏名.Text And SEKEI(nn, 8) = Text電話番号.Text Then
                    HenNo = nn + 1
                    Label登録済.Text = "　"
                    ' Jumps past Label0 so the edit and delete buttons keep their enabled state.
                    GoTo Label1
                End If
            Next
            ' With all main-form fields empty and at least one record, the first record is shown
            ' instead of the "未登録" state.
            If SekeiNO > 0 And Text郵便番号.Text = "" And Text住所１.Text = "" And Text住所２.Text = "" And Text事務所登録.Text = "" And Text事務所名１.Text = "" And Text事務所名２.Text = "" And Text資格.Text = "" And Text氏名.Text = "" And Text電話番号.Text = "" Then
                Text郵便番号.Text = SEKEI(0, 0)
                Text住所１.Text = SEKEI(0, 1)
                Text住所２.Text = SEKEI(0, 2)
                Text事務所登録.Text = SEKEI(0, 3)
                Text事務所名１.Text = SEKEI(0, 4)
                Text事務所名２.Text = SEKEI(0, 5)
                Text資格.Text = SEKEI(0, 6)
                Text氏名.Text = SEKEI(0, 7)
                Text電話番号.Text = SEKEI(0, 8)
                HenNo = 1
                Label登録済.Text = "　"
                GoTo Label1
            End If
        End If
' Reached for a missing or unreadable file, for zero records, and when non-empty fields match no
' record; the buttons are disabled because HenNo 0 names no row.
Label0:
        Label登録済.Text = "未登録"
        HenNo = 0
        Button修正.Enabled = False
        Button削除.Enabled = False
Label1:
        '総数表示
        Label登録数.Text = HenNo & ("/") & SekeiNO

        Button選択.Focus()
    End Sub

    '設計事務所データ読込()
    Private Sub ReadOfficeFile()
        'エラー処理
        On Error GoTo Errsyori1
        Dim FNo As Integer
        Dim Sfile As String
        Sfile = KihonFolder & SekeiJimusyo
        FNo = FreeFile()
        ' The read is binary, and FileGet fills the whole array in the same order that the FilePut
        ' calls in the add, edit and delete handlers write it.
        FileOpen(FNo, Sfile, OpenMode.Binary, OpenAccess.Read)
        FileGet(FNo, SekeiWW)
        FileClose(FNo)
        Exit Sub
Errsyori1:
        FileClose(FNo)
        MessageBox.Show("ファイルが壊れています。" & vbCrLf & "「Sekeijimusyo.Dat」を削除します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' With the file removed, Load shows the unregistered state, and a later add writes a fresh
        ' file.
        System.IO.File.Delete(Sfile)
        Deletechk = True
    End Sub

#End Region

    'フォームクローズ
    Private Sub ArchitectForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        maincad.ToolStrip1.Enabled = True
        maincad.TabControl1.Enabled = True
        SekeiFormChk = False
        ' Timer2 is turned back on only when JidoHozonChk is True; Load always turns it off.
        If JidoHozonChk = True Then
            maincad.Timer2.Enabled = True
        Else
            maincad.Timer2.Enabled = False
        End If
    End Sub

    '選択()
    Private Sub Button選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button選択.Click
        ' Copies the boxes as they stand, saved to the file or not, in the same field order that
        ' Load read them from maincad.
        maincad.Text設計郵便.Text = Text郵便番号.Text
        maincad.Text設計住所１.Text = Text住所１.Text
        maincad.Text設計住所２.Text = Text住所２.Text
        maincad.Text設計事登録.Text = Text事務所登録.Text
        maincad.ProjectNameTextBox1.Text = Text事務所名１.Text
        maincad.ProjectNameTextBox2.Text = Text事務所名２.Text
        maincad.Text設計資格.Text = Text資格.Text
        maincad.Text設計氏名.Text = Text氏名.Text
        maincad.Text設計電話.Text = Text電話番号.Text
        Me.Close()
    End Sub

    'キャンセル()
    Private Sub Buttonキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonキャンセル.Click
        ' Closes without touching maincad; FormClosing still restores Timer2 and SekeiFormChk.
        Me.Close()

    End Sub

    '前頁、次頁へ
    Private Sub ChangePage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button前頁.Click, Button次頁.Click
        ' With no records, the buttons do nothing. A sender Tag of 1 steps back and a Tag of 2
        ' steps forward, clamped to the range 1 to SekeiNO: with 3 records at 3/3, forward stays
        ' at 3.
        If SekeiNO = 0 Then
            Exit Sub
        Else
            If sender.Tag = 1 Then  '前頁
                If HenNo > 1 Then
                    HenNo = HenNo - 1
                End If
            ElseIf sender.Tag = 2 Then  '次頁
                If HenNo < SekeiNO Then
                    HenNo = HenNo + 1
                End If
            End If
            ' HenNo is still 0 only when Back was pressed from the unmatched state, since Back
            ' does not move below 1; record 1 is shown in that case, and Forward from 0 also lands
            ' on 1.
            If HenNo = 0 Then
                Text郵便番号.Text = SEKEI(0, 0)
                Text住所１.Text = SEKEI(0, 1)
                Text住所２.Text = SEKEI(0, 2)
                Text事務所登録.Text = SEKEI(0, 3)
                Text事務所名１.Text = SEKEI(0, 4)
                Text事務所名２.Text = SEKEI(0, 5)
                Text資格.Text = SEKEI(0, 6)
                Text氏名.Text = SEKEI(0, 7)
                Text電話番号.Text = SEKEI(0, 8)
                HenNo = 1
            Else
                Text郵便番号.Text = SEKEI(HenNo - 1, 0)
                Text住所１.Text = SEKEI(HenNo - 1, 1)
                Text住所２.Text = SEKEI(HenNo - 1, 2)
                Text事務所登録.Text = SEKEI(HenNo - 1, 3)
                Text事務所名１.Text = SEKEI(HenNo - 1, 4)
                Text事務所名２.Text = SEKEI(HenNo - 1, 5)
                Text資格.Text = SEKEI(HenNo - 1, 6)
                Text氏名.Text = SEKEI(HenNo - 1, 7)
                Text電話番号.Text = SEKEI(HenNo - 1, 8)
            End If
            Label登録済.Text = "　"
            Label登録数.Text = HenNo & ("/") & SekeiNO
            ' Navigation always ends on a real record, so editing and deleting become possible.
            Button修正.Enabled = True
            Button削除.Enabled = True
        End If
    End Sub

    '追加登録
    Private Sub Button登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button登録.Click
        '現在の値と同じものが無いか検索
        Dim mm, nn, FileNO As Integer
        Dim OldFN As String = ""  '変更前
        Dim NewFN As String = ""  '変更後
        ' Refuses to add a record that equals an existing one on all nine fields.
        For mm = 0 To SekeiNO - 1
            If SEKEI(mm, 0) = Text郵便番号.Text And SEKEI(mm, 1) = Text住所１.Text And SEKEI(mm, 2) = Text住所２.Text And SEKEI(mm, 3) = Text事務所登録.Text And SEKEI(mm, 4) = Text事務所名１.Text And SEKEI(mm, 5) = Text事務所名２.Text And SEKEI(mm, 6) = Text資格.Text And SEKEI(mm, 7) = Text氏名.Text And SEKEI(mm, 8) = Text電話番号.Text Then
                MessageBox.Show("同じ内容のものが登録されています", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Next
        ' The file holds 100 records; a full list takes no more.
        If SekeiNO >= 100 Then
            MessageBox.Show("登録できる事務所は100件までです", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The No button is the default, so pressing Enter on this prompt cancels the add.
        If MessageBox.Show("事務所の追加登録をしますか" & vbCrLf & "(登録済データの修正は""登録事項修正""から行ってください)", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        ' Row SekeiNO is the first empty row, because records are kept contiguous from row 0.
        SEKEI(SekeiNO, 0) = Text郵便番号.Text
        SEKEI(SekeiNO, 1) = Text住所１.Text
        SEKEI(SekeiNO, 2) = Text住所２.Text
        SEKEI(SekeiNO, 3) = Text事務所登録.Text
        SEKEI(SekeiNO, 4) = Text事務所名１.Text
        SEKEI(SekeiNO, 5) = Text事務所名２.Text
        SEKEI(SekeiNO, 6) = Text資格.Text
        SEKEI(SekeiNO, 7) = Text氏名.Text
        SEKEI(SekeiNO, 8) = Text電話番号.Text
        SekeiNO = SekeiNO + 1
        'SEKEI()配列をSekeiWW()に移す
        For nn = 0 To 99
            For mm = 0 To 9
                SekeiWW(nn * 10 + mm) = SEKEI(nn, mm)
            Next
        Next

        ' The old file is removed before writing, so the new file holds only what FilePut writes;
        ' writing in Binary mode over an existing file leaves any bytes past the new data.
        OldFN = KihonFolder & SekeiJimusyo
        NewFN = Dir(OldFN, vbNormal)
        If NewFN <> "" Then
            ' Either branch removes the same file; FozonHenkoChk2 only picks which call is used.
            If FozonHenkoChk2 = True Then
                System.IO.File.Delete(OldFN)
            Else
                Kill(OldFN)
            End If
        End If

        FileNO = FreeFile()
        ' The whole 1001-element array is written in one FilePut. ReadOfficeFile reads it back with one
        ' FileGet into an array of the same size and order. Changing SekeiWW's size or the
        ' row*10+field layout changes how existing files are read.
        FileOpen(FileNO, OldFN, OpenMode.Binary, OpenAccess.Write)
        FilePut(FileNO, SekeiWW)
        FileClose(FileNO)
        '総数より１つ大きい数を登録数として、設定
        MessageBox.Show("事務所を追加登録しました", "登録済", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The new record is the last one, so with 3 existing records the label reads 4/4.
        HenNo = SekeiNO
        Label登録済.Text = "　"
        '総数表示
        Label登録数.Text = HenNo & ("/") & SekeiNO
        Button修正.Enabled = True
        Button削除.Enabled = True
    End Sub

    '事務所登録事項修正
    Private Sub Button修正_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button修正.Click
        '現在の値と同じものが無いか検索
        Dim nn, mm, FNo As Integer
        Dim OldFN As String = ""
        Dim NewFN As String = ""
        ' Editing applies the same duplicate check; an unchanged record matches itself, so saving
        ' with no change shows the duplicate message.
        For mm = 0 To SekeiNO - 1
            If SEKEI(mm, 0) = Text郵便番号.Text And SEKEI(mm, 1) = Text住所１.Text And SEKEI(mm, 2) = Text住所２.Text And SEKEI(mm, 3) = Text事務所登録.Text And SEKEI(mm, 4) = Text事務所名１.Text And SEKEI(mm, 5) = Text事務所名２.Text And SEKEI(mm, 6) = Text資格.Text And SEKEI(mm, 7) = Text氏名.Text And SEKEI(mm, 8) = Text電話番号.Text Then
                MessageBox.Show("同じ内容のものが登録されています", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Next
        If MessageBox.Show("選択した事務所の登録事項を修正しますか", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        ' Overwrites the row of the record currently shown, at HenNo-1.
        SEKEI(HenNo - 1, 0) = Text郵便番号.Text
        SEKEI(HenNo - 1, 1) = Text住所１.Text
        SEKEI(HenNo - 1, 2) = Text住所２.Text
        SEKEI(HenNo - 1, 3) = Text事務所登録.Text
        SEKEI(HenNo - 1, 4) = Text事務所名１.Text
        SEKEI(HenNo - 1, 5) = Text事務所名２.Text
        SEKEI(HenNo - 1, 6) = Text資格.Text
        SEKEI(HenNo - 1, 7) = Text氏名.Text
        SEKEI(HenNo - 1, 8) = Text電話番号.Text
        'SEKEI()配列をSekeiWW()へ移す
        For nn = 0 To 99
            For mm = 0 To 9
                SekeiWW(nn * 10 + mm) = SEKEI(nn, mm)
            Next
        Next
        OldFN = KihonFolder & SekeiJimusyo
        NewFN = Dir(OldFN, vbNormal)
        If NewFN <> "" Then
            If FozonHenkoChk2 = True Then
                System.IO.File.Delete(OldFN)
            Else
                Kill(OldFN)
            End If
        End If

        ' The file is rewritten the same way as in the add handler: deleted first, then written
        ' whole.
        FNo = FreeFile()
        FileOpen(FNo, OldFN, OpenMode.Binary, OpenAccess.Write)
        FilePut(FNo, SekeiWW)
        FileClose(FNo)
        MessageBox.Show("事務所の登録事項を修正しました", "登録済", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Label登録済.Text = "　"
        '総数表示
        Label登録数.Text = HenNo & ("/") & SekeiNO
    End Sub

    '事務所削除()
    Private Sub Button削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button削除.Click
        Dim FileNo, nn, mm, mm1 As Integer
        Dim OldFName As String = ""
        Dim NewFName As String = ""
        If MessageBox.Show("選択された事務所を削除しますか" & vbCrLf & "(削除されたデータは戻りません)", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        ' The count drops before compaction; the blanked row is then skipped when rows are packed.
        SekeiNO = SekeiNO - 1
        For mm = 0 To 8
            ' Clearing fields 0 to 8 makes the row count as empty, which is the test the
            ' compaction loop uses; field 9 is left as it was.
            SEKEI(HenNo - 1, mm) = ""
        Next
        Text郵便番号.Text = ""
        Text住所１.Text = ""
        Text住所２.Text = ""
        Text事務所登録.Text = ""
        Text事務所名１.Text = ""
        Text事務所名２.Text = ""
        Text資格.Text = ""
        Text氏名.Text = ""
        Text電話番号.Text = ""

        mm1 = 0
        ' Clearing every slot first leaves all rows after the packed records blank in the file.
        For mm = 0 To 1000
            SekeiWW(mm) = ""
        Next
        ' Copies each non-empty row to the next free slot mm1. Deleting row 1 of rows 0 to 3 moves
        ' rows 0, 2 and 3 to slots 0, 1 and 2.
        For mm = 0 To 99
            If SEKEI(mm, 0) = "" And SEKEI(mm, 1) = "" And SEKEI(mm, 2) = "" And SEKEI(mm, 3) = "" And SEKEI(mm, 4) = "" And SEKEI(mm, 5) = "" And SEKEI(mm, 6) = "" And SEKEI(mm, 7) = "" And SEKEI(mm, 8) = "" Then
            Else
                For nn = 0 To 9
                    SekeiWW(mm1 * 10 + nn) = SEKEI(mm, nn)
                Next
                mm1 = mm1 + 1
            End If
        Next
        OldFName = KihonFolder & SekeiJimusyo
        NewFName = Dir(OldFName, vbNormal)
        If NewFName <> "" Then
            If FozonHenkoChk2 = True Then
                System.IO.File.Delete(OldFName)
            Else
                Kill(OldFName)
            End If
        End If

        FileNo = FreeFile()
        FileOpen(FileNo, OldFName, OpenMode.Binary, OpenAccess.Write)
        FilePut(FileNo, SekeiWW)
        FileClose(FileNo)

        ' Reloads the grid from the packed array, so rows are again contiguous from 0 and SekeiNO
        ' stays valid as the first empty row.
        For mm = 0 To 99
            For nn = 0 To 9
                SEKEI(mm, nn) = SekeiWW(mm * 10 + nn)
            Next
        Next

        ' Deleting the last of 3 records at 3/3 moves to 2/2; deleting a middle record keeps
        ' HenNo, which now shows the record that followed it.
        If HenNo > SekeiNO Then
            HenNo = SekeiNO
        End If
        ' An empty list returns the form to the same unregistered state that Load uses.
        If SekeiNO = 0 Then
            Text郵便番号.Text = ""
            Text住所１.Text = ""
            Text住所２.Text = ""
            Text事務所登録.Text = ""
            Text事務所名１.Text = ""
            Text事務所名２.Text = ""
            Text資格.Text = ""
            Text氏名.Text = ""
            Text電話番号.Text = ""
            HenNo = 0
            Label登録済.Text = "未登録"
            Button修正.Enabled = False
            Button削除.Enabled = False
            '総数表示
            Label登録数.Text = HenNo & ("/") & SekeiNO
        Else
            Text郵便番号.Text = SEKEI(HenNo - 1, 0)
            Text住所１.Text = SEKEI(HenNo - 1, 1)
            Text住所２.Text = SEKEI(HenNo - 1, 2)
            Text事務所登録.Text = SEKEI(HenNo - 1, 3)
            Text事務所名１.Text = SEKEI(HenNo - 1, 4)
            Text事務所名２.Text = SEKEI(HenNo - 1, 5)
            Text資格.Text = SEKEI(HenNo - 1, 6)
            Text氏名.Text = SEKEI(HenNo - 1, 7)
            Text電話番号.Text = SEKEI(HenNo - 1, 8)
            Label登録済.Text = "　"
            Label登録数.Text = HenNo & ("/") & SekeiNO
        End If
    End Sub

    ''' <summary>
    ''' Tags 1 to 9 map to the nine boxes in field order, and the box entered gets all its text
    ''' selected.
    ''' </summary>
    Private Sub SelectAllOnEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text郵便番号.Enter, Text住所１.Enter, Text住所２.Enter, Text事務所登録.Enter, Text事務所名１.Enter, Text事務所名２.Enter, Text資格.Enter, Text氏名.Enter, Text電話番号.Enter
        If sender.Tag = 1 Then
            Text郵便番号.SelectAll()
        ElseIf sender.Tag = 2 Then
            Text住所１.SelectAll()
        ElseIf sender.Tag = 3 Then
            Text住所２.SelectAll()
        ElseIf sender.Tag = 4 Then
            Text事務所登録.SelectAll()
        ElseIf sender.Tag = 5 Then
            Text事務所名１.SelectAll()
        ElseIf sender.Tag = 6 Then
            Text事務所名２.SelectAll()
        ElseIf sender.Tag = 7 Then
            Text資格.SelectAll()
        ElseIf sender.Tag = 8 Then
            Text氏名.SelectAll()
        ElseIf sender.Tag = 9 Then
            Text電話番号.SelectAll()
        End If

        ' A button still held down means the focus came from a click, so the flag asks the
        ' following MouseDown to select all again.
        If Control.MouseButtons <> Windows.Forms.MouseButtons.None Then
            Changechk = True
        End If
    End Sub
    ''' <summary>
    ''' Acts only once after a mouse-driven Enter, so later clicks in the same box place the caret
    ''' normally.
    ''' </summary>
    Private Sub SelectAllOnFocusClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text郵便番号.MouseDown, Text住所１.MouseDown, Text住所２.MouseDown, Text事務所登録.MouseDown, Text事務所名１.MouseDown, Text事務所名２.MouseDown, Text資格.MouseDown, Text氏名.MouseDown, Text電話番号.MouseDown
        If Changechk = True Then
            If sender.Tag = 1 Then
                Text郵便番号.SelectAll()
            ElseIf sender.Tag = 2 Then
                Text住所１.SelectAll()
            ElseIf sender.Tag = 3 Then
                Text住所２.SelectAll()
            ElseIf sender.Tag = 4 Then
                Text事務所登録.SelectAll()
            ElseIf sender.Tag = 5 Then
                Text事務所名１.SelectAll()
            ElseIf sender.Tag = 6 Then
                Text事務所名２.SelectAll()
            ElseIf sender.Tag = 7 Then
                Text資格.SelectAll()
            ElseIf sender.Tag = 8 Then
                Text氏名.SelectAll()
            ElseIf sender.Tag = 9 Then
                Text電話番号.SelectAll()
            End If
            Changechk = False
        End If
    End Sub
    ''' <summary>
    ''' Up moves to the previous box in the ring and Down to the next; Up here wraps to the last
    ''' box. Left and Right are marked handled without moving focus.
    ''' </summary>
    Private Sub Text郵便番号_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text郵便番号.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text電話番号.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text住所１.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves focus to the next box, and marking it handled keeps the carriage return from
    ''' reaching the text box.
    ''' </summary>
    Private Sub Text郵便番号_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text郵便番号.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text住所１.Focus()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same ring as the other boxes: Up goes to the previous field and Down to the next.
    ''' </summary>
    Private Sub Text住所１_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text住所１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text郵便番号.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text住所２.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text住所１_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text住所１.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text住所２.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Text住所２_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text住所２.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text住所１.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text事務所登録.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text住所２_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text住所２.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text事務所登録.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Text事務所登録_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text事務所登録.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text住所２.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text事務所名１.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text事務所登録_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text事務所登録.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text事務所名１.Focus()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same ring: Up goes to the registration box and Down to the second name box.
    ''' </summary>
    Private Sub Text事務所名１_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text事務所名１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text事務所登録.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text事務所名２.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text事務所名１_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text事務所名１.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text事務所名２.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Text事務所名２_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text事務所名２.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text事務所名１.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text資格.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text事務所名２_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text事務所名２.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text資格.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Text資格_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text資格.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text事務所名２.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text氏名.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text資格_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text資格.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text氏名.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub Text氏名_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text氏名.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text資格.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text電話番号.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Text氏名_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text氏名.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text電話番号.Focus()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Down wraps from the last box back to the first, closing the ring.
    ''' </summary>
    Private Sub Text電話番号_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text電話番号.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text氏名.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text郵便番号.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Enter also wraps to the first box, so repeated Enter presses cycle through all nine fields.
    ''' </summary>
    Private Sub Text電話番号_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text電話番号.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Text郵便番号.Focus()
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
