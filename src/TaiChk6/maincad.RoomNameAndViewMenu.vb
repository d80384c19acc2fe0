' Handlers on the main form that save the text edited in the room-name panel and return to the
' screen it was opened from, and that respond to the view and display menus. The save path writes
' the text box to a file under KihonFolder. It then either rebuilds the room list and unlocks the
' menus and panels, or reloads one wall-spec combo from the same file and reopens the wall-spec
' panel. Most menu handlers treat a group of items as mutually exclusive by sender.Tag, set shared
' flags such as KanaHyojiCHK or SetugoHeimenChk, and finish with GamenSaihyoji. Many branches are
' gated on WorkSentakuSyile, so the same click can do nothing in another work mode, and the file
' routines here share the _fileNumber field, each opening and closing it before returning.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    '部屋名編集確定ボタン処理
    Private Sub OnRoomNameOkClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button部屋名編集設定.Click, Button部屋名編集戻る.Click
        ' Both panel buttons land here. A sender tagged 100 saves after confirmation, and one
        ' tagged 101 skips saving and only leaves the panel. WallSpecMode decides where control
        ' returns: 100 restores the main screen, while 0, 1 or 2 reload a wall-spec combo and
        ' reopen the wall-spec panel. Any other value saves without reloading and still reopens
        ' that panel.
        Dim I As Integer
        ' ONEMOJI and SAVESTR build the filtered copy of the text; SAVESTR must start empty
        ' because characters are appended to it.
        Dim ONEMOJI As String = ""
        Dim SAVESTR As String = ""
        Dim RoomFAIL As String = ""
        Dim DirPATH As String = ""

        If WallSpecMode = 100 Then '入力内容一覧～部屋名編集ボタンクリック時判定
            If sender.Tag = 100 Then
                ' With Button2 as the default, pressing Enter answers No, which leaves the panel
                ' open and unsaved through the Exit Sub below.
                If MessageBox.Show(Kisoword264(), TitleKyoyoryoku, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    DirPATH = KihonFolder & RoomlistWord296()
                    ' Dir returns an empty string when no file matches the path, so the delete
                    ' runs only for an existing file.
                    RoomFAIL = Dir(DirPATH)
                    If RoomFAIL <> "" Then '部屋ファイルが存在する時
                        ' FozonHenkoChk2 only selects which delete call is used; either way the
                        ' old file is removed before the rewrite.
                        If FozonHenkoChk2 = True Then
                            System.IO.File.Delete(DirPATH)  'ファイル削除
                        Else
                            Kill(DirPATH) '部屋ファイル削除
                        End If
                    End If

                    ' FreeFile picks an unused file number; storing it in the shared field ties
                    ' the open, print and close to the same handle.
                    _fileNumber = FreeFile()
                    FileOpen(_fileNumber, DirPATH, OpenMode.Output) '部屋ファイル書き込み
                    ' Print adds no line terminator, so line breaks typed into the text box become
                    ' the file's lines and no trailing line break is appended.
                    Print(_fileNumber, Text部屋名編集.Text)
                    FileClose(_fileNumber)
                    ' Clearing first keeps earlier entries out, and the two fixed entries are
                    ' appended after LoadRoomNames, so they come after anything it adds.
                    List室名一覧.Items.Clear()
                    LoadRoomNames()
                    List室名一覧.Items.Add(Kisoword91()) '新規
                    List室名一覧.Items.Add("") '空白挿入
                Else
                    Exit Sub
                End If
            ElseIf sender.Tag = 101 Then
            End If

            ファイルToolStripMenuItem.Enabled = True
            ' The read-history menu is re-enabled only when KOJIFOLDACount is above zero; at zero
            ' it keeps its current state.
            If KOJIFOLDACount > 0 Then
                読込履歴ToolStripMenuItem.Enabled = True
            End If

            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True

            ' DoEvents lets the menu changes be processed before the panels and drawing board are
            ' unlocked.
            System.Windows.Forms.Application.DoEvents()

            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            Button接合金物一覧.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True

            ' Hiding the panel returns the user to the unlocked main screen, and the Exit Sub
            ' after it keeps the mode 100 path out of the wall-spec code below.
            Panel部屋名編集.Visible = False

            Exit Sub
        End If

        ' Outside mode 100 the same confirmation is asked, but the target file is KihonFolder &
        ' CurrentFileName rather than the room list file.
        If sender.Tag = 100 Then
            If MessageBox.Show(Kisoword264(), TitleKyoyoryoku, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                ' If the file is missing, a warning naming CurrentFileName is shown and nothing is
                ' written or reloaded. Execution still reaches the panel switch at the end, so the
                ' user returns to the wall-spec panel.
                If Dir(KihonFolder & CurrentFileName) = "" Then
                    MessageBox.Show(KihonWord350() & CurrentFileName & KihonWord63(), _
                                               Kisoword169(), MessageBoxButtons.OK, _
                                               MessageBoxIcon.Exclamation)
                Else
                    ' Each character equal to Kisoword204() is replaced by Kisoword354() before
                    ' saving. Because Mid takes one character at a time, a match requires
                    ' Kisoword204() to return exactly one character. For example, with three
                    ' characters where only the second matches, SAVESTR becomes the first
                    ' character, then Kisoword354(), then the third. Empty text skips the loop and
                    ' an empty file is written.
                    If Len(Text部屋名編集.Text) > 0 Then
                        For I = 1 To Len(Text部屋名編集.Text)
                            ONEMOJI = Mid(Text部屋名編集.Text, I, 1)
                            If ONEMOJI = Kisoword204() Then
                                ONEMOJI = Kisoword354()
                            End If
                            SAVESTR = SAVESTR + ONEMOJI
                        Next
                        ' Writing the filtered text back means the box shows exactly what goes
                        ' into the file.
                        Text部屋名編集.Text = SAVESTR
                    End If

                    _fileNumber = FreeFile()
                    ' Output mode replaces any existing content, so the file holds only the edited
                    ' text afterwards.
                    FileOpen(_fileNumber, KihonFolder & CurrentFileName, OpenMode.Output) '部屋ファイル書き込み
                    Print(_fileNumber, Text部屋名編集.Text)
                    FileClose(_fileNumber)

                    '壁仕様設定から来ていた場合壁仕様設定へ戻る
                    If WallSpecMode = 0 Then '耐力壁入力
                        ' The combo is cleared before reloading because the loader only appends
                        ' lines.
                        WallSpecCombo1.Items.Clear()
                        ' The flag is reset before each load, so a True left from an earlier run
                        ' cannot send this call to KABESIYO_END.
                        _loadFailed = False
                        LoadWallSpecItems1()
                        If _loadFailed Then
                            ' A failed load skips the panel switch and closes the form instead.
                            GoTo KABESIYO_END
                        End If
                    ElseIf WallSpecMode = 1 Then '軸組入力
                        ' Mode 1 follows the same clear, reset, load and check sequence for the
                        ' second combo.
                        WallSpecCombo2.Items.Clear()
                        _loadFailed = False
                        LoadWallSpecItems2()
                        If _loadFailed Then
                            GoTo KABESIYO_END
                        End If
                    ElseIf WallSpecMode = 2 Then '開口入力
                        WallSpecCombo3.Items.Clear()
                        _loadFailed = False
                        LoadWallSpecItems3()
                        If _loadFailed Then
                            GoTo KABESIYO_END
                        End If
                    End If
                End If
            Else
                Exit Sub
            End If
        ElseIf sender.Tag = 101 Then
        End If

        ' This is reached after a save, after a missing-file warning, and for a 101 sender; all
        ' three end on the wall-spec panel.
        Panel部屋名編集.Visible = False
        Panel壁仕様設定新.Visible = True
        Exit Sub

KABESIYO_END:

        ' Me.Close closes this form, not only the panel; the label is reached only by the GoTo
        ' statements above.
        Me.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Appends every line of KihonFolder &amp; CurrentFileName to WallSpecCombo1, one item per
    ''' line, until end of file; an empty file adds nothing. Callers clear the combo first, and the
    ''' three loaders differ only in their target combo.
    ''' </summary>
    Private Sub LoadWallSpecItems1()
        '耐力壁
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, KihonFolder & CurrentFileName, OpenMode.Input) '壁仕様設定ファイル読込

        Do Until EOF(_fileNumber)
            WallSpecCombo1.Items.Add(LineInput(_fileNumber))
        Loop
        FileClose(_fileNumber)
    End Sub

    ''' <summary>
    ''' Reads like LoadWallSpecItems1 but fills WallSpecCombo2, reopening the file from its start on
    ''' each call.
    ''' </summary>
    Private Sub LoadWallSpecItems2()
        '軸組入力
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, KihonFolder & CurrentFileName, OpenMode.Input) '壁仕様設定ファイル読込

        Do Until EOF(_fileNumber)
            WallSpecCombo2.Items.Add(LineInput(_fileNumber))
        Loop
        FileClose(_fileNumber)
    End Sub

    ''' <summary>
    ''' Fills WallSpecCombo3 the same way. The loader opens the file itself, so no earlier open is
    ''' needed.
    ''' </summary>
    Private Sub LoadWallSpecItems3()
        '開口入力
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, KihonFolder & CurrentFileName, OpenMode.Input) '壁仕様設定ファイル読込

        Do Until EOF(_fileNumber)
            WallSpecCombo3.Items.Add(LineInput(_fileNumber))
        Loop
        FileClose(_fileNumber)
    End Sub

    ''' <summary>
    ''' The two items act as a pair. Tag 1 checks the first and sets L1HasiraCHK True, Tag 2 checks
    ''' the second and sets it False, and any other tag leaves both unchanged. No redraw follows
    ''' here.
    ''' </summary>
    Private Sub OnHasiraTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ｌ１１０ToolStripMenuItem.Click, Ｌ１１２ToolStripMenuItem.Click

        If sender.Tag = 1 Then
            Ｌ１１０ToolStripMenuItem.Checked = True
            Ｌ１１２ToolStripMenuItem.Checked = False
            L1HasiraCHK = True
        ElseIf sender.Tag = 2 Then
            Ｌ１１０ToolStripMenuItem.Checked = False
            Ｌ１１２ToolStripMenuItem.Checked = True
            L1HasiraCHK = False
        End If

    End Sub


    ''' <summary>
    ''' With LineCount at zero nothing happens. Otherwise the menus, toolbar, input panels and
    ''' drawing board are disabled, and SetugoKekka is opened with Show, which returns immediately.
    ''' Disabling the controls is therefore what keeps the main form from being used while it is
    ''' open. KekkaFormChk = 3 records this caller before the form is shown.
    ''' </summary>
    Private Sub OnShowJointResults(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 入力内容一覧ToolStripMenuItem.Click
        '入力内容一覧ToolStripMenuItem

        If LineCount = 0 Then
            Exit Sub
        End If

        ファイルToolStripMenuItem.Enabled = False

        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False

        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        KekkaFormChk = 3 '呼び出し元を入力内容一覧に

        SetugoKekka.Show()

    End Sub

    '動作環境チェックボックス
    Private Sub OnAxisDisplayChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 任意軸名ToolStripMenuItem.Click, デフォルトToolStripMenuItem.Click, 環境設定内容ToolStripMenuItem.Click

        ' The three items behave as radio choices. Group原点 is shown for tags 1 and 3 and hidden
        ' for tag 2, but only when WorkSentakuSyile is 2. The redraw depends on AxisDisplay: 0
        ' calls GamenSaihyoji, 1 or 2 calls RedrawCanvas, and any other value redraws nothing.
        If sender.Tag = 1 Then
            環境設定内容ToolStripMenuItem.Checked = True
            任意軸名ToolStripMenuItem.Checked = False
            デフォルトToolStripMenuItem.Checked = False
            If WorkSentakuSyile = 2 Then
                Group原点.Visible = True
            End If
            If AxisDisplay = 0 Then
                GamenSaihyoji() '再表示呼び出し
            ElseIf AxisDisplay = 1 Or AxisDisplay = 2 Then
                RedrawCanvas() '再表示呼び出し
            End If

        ElseIf sender.Tag = 2 Then
            環境設定内容ToolStripMenuItem.Checked = False
            任意軸名ToolStripMenuItem.Checked = True
            デフォルトToolStripMenuItem.Checked = False
            If WorkSentakuSyile = 2 Then
                Group原点.Visible = False
            End If
            If AxisDisplay = 0 Then
                GamenSaihyoji() '再表示呼び出し
            ElseIf AxisDisplay = 1 Or AxisDisplay = 2 Then
                RedrawCanvas() '再表示呼び出し
            End If

        ElseIf sender.Tag = 3 Then
            環境設定内容ToolStripMenuItem.Checked = False
            任意軸名ToolStripMenuItem.Checked = False
            デフォルトToolStripMenuItem.Checked = True
            If WorkSentakuSyile = 2 Then
                Group原点.Visible = True
            End If
            If AxisDisplay = 0 Then
                GamenSaihyoji() '再表示呼び出し
            ElseIf AxisDisplay = 1 Or AxisDisplay = 2 Then
                RedrawCanvas() '再表示呼び出し
            End If
        End If

    End Sub

    ''' <summary>
    ''' The menu check is flipped by hand. When it is turned off, RadioButton補助線 stays usable only
    ''' in modes 2 and 7, and RadioButton三角編集 is disabled in modes 3, 4 and 6; in mode 3, for
    ''' example, both become disabled. When it is turned on, both are enabled regardless of mode.
    ''' </summary>
    Private Sub OnAuxLineToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 補助線表示ToolStripMenuItem.Click
        '補助線表示チェック時処理
        If 補助線表示ToolStripMenuItem.Checked Then
            補助線表示ToolStripMenuItem.Checked = False
            If WorkSentakuSyile = 2 Or WorkSentakuSyile = 7 Then
                RadioButton補助線.Enabled = True
            Else
                RadioButton補助線.Enabled = False
            End If
            If WorkSentakuSyile = 3 Or WorkSentakuSyile = 4 Or WorkSentakuSyile = 6 Then
                RadioButton三角編集.Enabled = False
            Else
                RadioButton三角編集.Enabled = True
            End If
        Else
            補助線表示ToolStripMenuItem.Checked = True
            RadioButton補助線.Enabled = True
            RadioButton三角編集.Enabled = True
        End If

        GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Turning the grid off also clears GRIDONCHK and disables the grid radio. If that radio was
    ''' selected, RadioButtonフリー is selected instead, so no disabled option stays chosen. Turning
    ''' the grid on enables and selects the grid radio.
    ''' </summary>
    Private Sub OnGridToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles グリッド表示ToolStripMenuItem.Click
        'グリッド表示チェック時処理
        If グリッド表示ToolStripMenuItem.Checked Then
            グリッド表示ToolStripMenuItem.Checked = False
            GRIDONCHK = False
            RadioButtonグリッド.Enabled = False
            If RadioButtonグリッド.Checked Then
                RadioButtonフリー.Checked = True
            End If
        Else
            グリッド表示ToolStripMenuItem.Checked = True
            GRIDONCHK = True
            RadioButtonグリッド.Enabled = True
            RadioButtonグリッド.Checked = True
        End If

        GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Only the menu check is flipped, and GamenSaihyoji runs after it.
    ''' </summary>
    Private Sub OnRoomNameToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 部屋名表示ToolStripMenuItem.Click
        '部屋名表示チェック時処理
        If 部屋名表示ToolStripMenuItem.Checked Then
            部屋名表示ToolStripMenuItem.Checked = False
        Else
            部屋名表示ToolStripMenuItem.Checked = True
        End If

        GamenSaihyoji()
    End Sub

    '金物表示チェックボックス
    Private Sub OnFittingViewChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 金物数量一覧ToolStripMenuItem.Click, 金物い平面表示無ToolStripMenuItem.Click, 金物平面表示ToolStripMenuItem.Click, 金物Ｎ値平面表示ToolStripMenuItem.Click
        '金物平面表示ToolStripMenuItem
        '金物Ｎ値平面表示ToolStripMenuItem
        '金物い平面表示無ToolStripMenuItem
        '金物数量一覧ToolStripMenuItem

        If sender.Tag = 1 Then
            ' Tags 1 to 4 map to the plan view, the N-value view, the 金物い平面表示無 item and the
            ' quantity list. Tags 1, 2 and 4 are ignored until SetugoKekkaKeisanCHK is True, while
            ' tag 3 is not gated. KanaHyojiCHK becomes 3 when the plan view is turned off, 1 when
            ' it is turned on or when the N-value item is turned off, and 2 when the N-value item
            ' is turned on.
            If SetugoKekkaKeisanCHK = False Then Exit Sub
            ' Turning the plan view off unchecks all three view items, resets SetugoHeimenChk to 0
            ' and disables the other items, so they cannot be toggled until the plan view is back
            ' on.
            If 金物平面表示ToolStripMenuItem.Checked Then
                KanaHyojiCHK = 3
                SetugoHeimenChk = 0
                金物平面表示ToolStripMenuItem.Checked = False
                金物Ｎ値平面表示ToolStripMenuItem.Checked = False
                金物い平面表示無ToolStripMenuItem.Checked = False
                金物Ｎ値平面表示ToolStripMenuItem.Enabled = False
                金物い平面表示無ToolStripMenuItem.Enabled = False
                金物数量一覧ToolStripMenuItem.Enabled = False
                接合部仕様ToolStripMenuItem.Enabled = False
            Else
                KanaHyojiCHK = 1
                金物平面表示ToolStripMenuItem.Checked = True
                金物Ｎ値平面表示ToolStripMenuItem.Enabled = True
                金物い平面表示無ToolStripMenuItem.Enabled = True
                金物数量一覧ToolStripMenuItem.Enabled = True
                接合部仕様ToolStripMenuItem.Enabled = True
            End If

            GamenSaihyoji()

        ElseIf sender.Tag = 2 Then
            If SetugoKekkaKeisanCHK = False Then Exit Sub
            If 金物Ｎ値平面表示ToolStripMenuItem.Checked Then
                KanaHyojiCHK = 1
                金物Ｎ値平面表示ToolStripMenuItem.Checked = False
            Else
                KanaHyojiCHK = 2
                金物Ｎ値平面表示ToolStripMenuItem.Checked = True
            End If

            GamenSaihyoji()

        ElseIf sender.Tag = 3 Then
            If 金物い平面表示無ToolStripMenuItem.Checked Then
                SetugoHeimenChk = 0
                金物い平面表示無ToolStripMenuItem.Checked = False
            Else
                ' SetugoHeimenChk follows this item's check: 1 when checked, 0 when not.
                SetugoHeimenChk = 1
                金物い平面表示無ToolStripMenuItem.Checked = True
            End If

            GamenSaihyoji()

        ElseIf sender.Tag = 4 Then '金物数量一覧
            ' The quantity list locks the menus, panels and drawing board as the input list does,
            ' clears KankyoChk and shows kankyo. Exit Sub then returns before any redraw.
            If SetugoKekkaKeisanCHK = False Then Exit Sub

            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False

            System.Windows.Forms.Application.DoEvents()

            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False

            Panel座標面積.Enabled = False

            main_bord.Enabled = False

            KankyoChk = False
            kankyo.Show()

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each tag selects one of three mutually exclusive view items, but only in work modes 0, 1, 3,
    ''' 6, 9 and 10; in any other mode the click changes nothing. Clicking an item that is already
    ''' checked leaves the checks as they are and still calls GamenSaihyoji.
    ''' </summary>
    Private Sub OnDataViewChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 一般表示ToolStripMenuItem.Click, 一般バックデータ表示ToolStripMenuItem.Click, バックデータ表示ToolStripMenuItem.Click
        '一般表示ToolStripMenuItem
        '一般バックデータ表示ToolStripMenuItem
        'バックデータ表示ToolStripMenuItem
        If sender.Tag = 1 Then
            If WorkSentakuSyile = 0 Or WorkSentakuSyile = 1 Or WorkSentakuSyile = 3 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 9 Or WorkSentakuSyile = 10 Then
                If 一般表示ToolStripMenuItem.Checked = False Then
                    一般表示ToolStripMenuItem.Checked = True
                    一般バックデータ表示ToolStripMenuItem.Checked = False
                    バックデータ表示ToolStripMenuItem.Checked = False
                End If
                GamenSaihyoji()
            End If

        ElseIf sender.Tag = 2 Then
            If WorkSentakuSyile = 0 Or WorkSentakuSyile = 1 Or WorkSentakuSyile = 3 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 9 Or WorkSentakuSyile = 10 Then
                If 一般バックデータ表示ToolStripMenuItem.Checked = False Then
                    一般表示ToolStripMenuItem.Checked = False
                    一般バックデータ表示ToolStripMenuItem.Checked = True
                    バックデータ表示ToolStripMenuItem.Checked = False
                End If
                GamenSaihyoji()
            End If

        ElseIf sender.Tag = 3 Then
            If WorkSentakuSyile = 0 Or WorkSentakuSyile = 1 Or WorkSentakuSyile = 3 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 9 Or WorkSentakuSyile = 10 Then
                If バックデータ表示ToolStripMenuItem.Checked = False Then
                    一般表示ToolStripMenuItem.Checked = False
                    一般バックデータ表示ToolStripMenuItem.Checked = False
                    バックデータ表示ToolStripMenuItem.Checked = True
                End If
                GamenSaihyoji()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The item toggles only in modes 0, 6 and 11; elsewhere the click is ignored and no redraw
    ''' occurs.
    ''' </summary>
    Private Sub OnFloorRigidityToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Click

        If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 11 Then
            If 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked Then
                床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = False
            Else
                床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True
            End If

            GamenSaihyoji()
        End If
    End Sub

    ''' <summary>
    ''' The item toggles only in modes 0, 6 and 10, so its third mode differs from the
    ''' floor-rigidity item.
    ''' </summary>
    Private Sub OnFloorPaintToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 床入力時塗床表示ToolStripMenuItem.Click

        If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 10 Then
            If 床入力時塗床表示ToolStripMenuItem.Checked Then
                床入力時塗床表示ToolStripMenuItem.Checked = False
            Else
                床入力時塗床表示ToolStripMenuItem.Checked = True
            End If

            GamenSaihyoji()
        End If
    End Sub

    ''' <summary>
    ''' Seven items form one exclusive group, with Tag n checking the nth item in the order tested
    ''' and unchecking the other six. GamenSaihyoji runs after any tag, including one outside 1 to
    ''' 7, which changes no checks.
    ''' </summary>
    Private Sub OnWallLabelMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 壁仕様精密窓掃出ToolStripMenuItem.Click, 壁倍率ToolStripMenuItem.Click, 壁算定ToolStripMenuItem.Click, 壁基準ToolStripMenuItem.Click, 壁仕様ToolStripMenuItem.Click, _
                                                                                                   壁仕様接合ToolStripMenuItem.Click, Ta壁端柱ToolStripMenuItem.Click
        '壁仕様接合ToolStripMenuItem
        '壁仕様ToolStripMenuItem
        '壁基準ToolStripMenuItem
        '壁算定ToolStripMenuItem
        '壁倍率ToolStripMenuItem
        '壁仕様精密窓掃出ToolStripMenuItem
        'Ta壁端柱ToolStripMenuItem

        If sender.Tag = 1 Then
            壁仕様接合ToolStripMenuItem.Checked = True
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 2 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = True
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 3 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = True
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 4 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = True
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 5 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = True
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 6 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = True
            Ta壁端柱ToolStripMenuItem.Checked = False

        ElseIf sender.Tag = 7 Then
            壁仕様接合ToolStripMenuItem.Checked = False
            壁仕様ToolStripMenuItem.Checked = False
            壁基準ToolStripMenuItem.Checked = False
            壁算定ToolStripMenuItem.Checked = False
            壁倍率ToolStripMenuItem.Checked = False
            壁仕様精密窓掃出ToolStripMenuItem.Checked = False
            Ta壁端柱ToolStripMenuItem.Checked = True

        End If

        GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Turning the item off hides the brace panel only when WallUsageDisplay is 0. Turning it on
    ''' does more only in work mode 1, where WallUsageDisplay selects the legend routine (0
    ''' ShowBraceDiagram, 1 B, 2 C, 3 D, 4 E, 6 A), and the panel is shown only if the sub-panel
    ''' item is checked. Value 5, any other value, or 0 while KanaKeisanCHK is below 1 falls to the
    ''' Else and hides the panel; for example, WallUsageDisplay 0 with KanaKeisanCHK 0 hides it.
    ''' </summary>
    Private Sub OnBraceDisplayToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 筋かい方向表示ToolStripMenuItem.Click


        If 筋かい方向表示ToolStripMenuItem.Checked Then
            筋かい方向表示ToolStripMenuItem.Checked = False
            If WallUsageDisplay = 0 Then '筋かい表示の時
                Panel筋かい表.Visible = False
            End If
        Else
            筋かい方向表示ToolStripMenuItem.Checked = True
            If WorkSentakuSyile = 1 Then '軸組の時のみ
                If WallUsageDisplay = 0 And KanaKeisanCHK >= 1 Then '筋かい表示の時
                    ShowBraceDiagram()


                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If

                ElseIf WallUsageDisplay = 1 Then '必要接合部仕様表示の時
                    ShowBraceLegendB()

                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If

                ElseIf WallUsageDisplay = 2 Then '設計用Ｐ算定の時
                    ShowBraceLegendC()
                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                ElseIf WallUsageDisplay = 3 Then '側柱割表の時

                    ShowBraceLegendD()
                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                ElseIf WallUsageDisplay = 4 Then

                    ShowBraceLegendE()
                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                ElseIf WallUsageDisplay = 6 Then
                    ShowBraceLegendA()
                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                Else
                    Panel筋かい表.Visible = False
                End If
            End If
        End If

        GamenSaihyoji()
    End Sub
    '耐力壁配置確認
    Private Sub 耐力壁配置確認ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 耐力壁配置確認ToolStripMenuItem.Click

        ' Runs ShowReferenceDrawing with no mode check and no redraw here.
        ShowReferenceDrawing()

    End Sub
    '判定表クリック
    Private Sub OnSubPanelToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サブパネルToolStripMenuItem.Click, サブパネルButton.Click
        ' The menu item's check holds the state for both the menu item and the button, so either
        ' control flips the same state. Only panel visibility changes, so no redraw is made.
        If サブパネルToolStripMenuItem.Checked Then
            サブパネルToolStripMenuItem.Checked = False
            Panel筋かい表.Visible = False
        Else
            サブパネルToolStripMenuItem.Checked = True
            Panel筋かい表.Visible = True
        End If

    End Sub
    '許容偏心距離表示チェック時処理
    Private Sub OnAllowableEccentricityToggled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 許容偏心距離表示ToolStripMenuItem.Click
        ' Clicks are ignored while KyoyoHensinChk is False, so the check stays as it is and no
        ' redraw happens.
        If KyoyoHensinChk = False Then
            Exit Sub
        End If

        If 許容偏心距離表示ToolStripMenuItem.Checked Then
            許容偏心距離表示ToolStripMenuItem.Checked = False
        Else
            許容偏心距離表示ToolStripMenuItem.Checked = True
        End If

        GamenSaihyoji()
    End Sub
End Class
End Namespace
