' Prepares the print-settings dialog when it loads. It restores option checkboxes from numbered
' KankyoSettei slots and global flags, then enables or disables options to match what the current
' model holds: storey count, axis lines, wall specs and damper items. It also fills the printer
' list, counts the filled rows of the twelve KabeJusokuData tables, and gathers distinct
' explanatory notes from CadData into ListBox3. Results are left in form fields and globals. Any
' runtime error jumps to errorhandle, which shows a message picked by MessageFlag and closes the
' form.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the form's Load event. Because of On Error GoTo, a failure at any step skips
    ''' everything after it, and the form closes.
    ''' </summary>
    Private Sub InitializePrintForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objPrinter As Object
        Dim i As Integer
        ' Stays 0 until printer and paper-feed setup has finished, then becomes 1, so the error
        ' handler can tell which phase failed.
        Dim MessageFlag As Integer = 0
        On Error GoTo errorhandle
        ' The dialog is placed at a fixed offset from maincad and given a fixed size. For example,
        ' maincad.Left = 100 gives Left = 210.
        Me.Left = maincad.Left + 110
        Me.Top = maincad.Top + 75
        Me.Width = 530
        Me.Height = 638

        ' The joint checkbox mirrors SetugoSiyoChk and is tinted light cyan only while it is on.
        If SetugoSiyoChk = True Then
            Check接合.Checked = True
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
        Else
            Check接合.Checked = False
            Check接合.BackColor = System.Drawing.SystemColors.Control
        End If

        Me.PrintPreviewDialog1.Icon = Me.Icon

        ' ==============================================================================
        'プレビューウィンドウ「印刷（Ｐ）」ボタンを使用禁止_2010.5.6
        ' ==============================================================================
        Dim oToolStrip1 As ToolStrip = TryCast(PrintPreviewDialog1.Controls(Messages.ilr), ToolStrip)
        ' TryCast yields Nothing when the control found under that key is not a ToolStrip. The
        ' guard prevents a null reference here and again where the same reference is reused just
        ' before Exit Sub.
        If oToolStrip1 IsNot Nothing Then
            '無効化する
            oToolStrip1.Items(Messages.ils).Enabled = False
            '見えないようにする
            oToolStrip1.Items(Messages.ils).Visible = False
        End If
        ' ==============================================================================
        'プレビューウィンドウ「印刷（Ｐ）」ボタンを使用禁止_2010.5.6　終わり
        ' ==============================================================================

        If SharedState.InsatuFont = "ＭＳ ゴシック" Or SharedState.InsatuFont = "ＭＳ Ｐゴシック" Then
        Else
            ' Any font other than the two accepted names is replaced. Both SharedState and
            ' settings slot 67 are updated, so the two stay consistent.
            SharedState.InsatuFont = "ＭＳ Ｐゴシック"
            KankyoSettei(67) = "ＭＳ Ｐゴシック"
        End If

        ' Sets the global InsatuFormChk and stops maincad.Timer2 for the time this form is being
        ' set up.
        InsatuFormChk = True
        maincad.Timer2.Enabled = False
        Label7.Text = "印刷中"
        ' Resets the per-session flags on every load, so a reopened form starts from the same
        ' state, with page numbering from 1.
        _isLandscape = False
        _isDuplex = True
        _isColor = False
        _hasDrawn = False
        _hasErrors = False
        _isReady = False
        _pageNumber = 1
        _isShrunk = False
        _isCentered = False

        '軸ボタン表示
        _axisDisplay = AxisDisplay

        ' Settings slots are read through Val. An empty or non-numeric slot gives 0, so the option
        ' ends up unchecked.
        _cachedFeedSetting = Val(KankyoSettei(402))
        If _cachedFeedSetting = 1 Then
            Check縮小印刷.Checked = True
        Else
            Check縮小印刷.Checked = False
        End If

        _labelSource = Val(KankyoSettei(407))
        ' Slot 407 picks one of five origin radio buttons. A value outside 0 to 4 changes none of
        ' them.
        If _labelSource = 0 Then Radio原点ＤＦ.Checked = True
        If _labelSource = 1 Then Radio原点左下.Checked = True
        If _labelSource = 2 Then Radio原点左上.Checked = True
        If _labelSource = 3 Then Radio原点右上.Checked = True
        If _labelSource = 4 Then Radio原点右下.Checked = True

        Checkカラー印刷.Checked = False

        If GRIDONCHK = True Then
            Checkグリッド印刷.Checked = True
        Else
            Checkグリッド印刷.Checked = False
        End If

        Text軸組Ｘ方向Ｙ名.Text = ""
        Text軸組Ｙ方向Ｘ名.Text = ""
        Text軸組斜め軸.Text = ""

        Text印刷部数.Text = ""
        Radio全頁印刷有.Checked = True
        Label11.Enabled = False
        Text印刷開始番号.Enabled = False
        ' The start-page box is fixed at 1 and disabled, because the all-pages option was just
        ' selected.
        Text印刷開始番号.Text = 1

        _elevationData = 5
        If DATEinsatuCHK = 1 Then
            Check日付印刷.Checked = True
        Else
            Check日付印刷.Checked = False
        End If

        ' The copies box is first cleared and then filled from Messages.hnq.
        Text印刷部数.Text = Messages.hnq

        ' The wall-height plan option is turned off only when all three storey heights are at most
        ' 3.2. For heights 2.9, 3.0 and 3.5 it keeps its designer state.
        If 構造横階高(1) <= 3.2 And 構造横階高(2) <= 3.2 And 構造横階高(3) <= 3.2 Then
            Check平面壁高さ.Enabled = False
            Check平面壁高さ.Checked = False
        End If

        '面積壁長ライン図　追加 2011.4/13
        If TairyokuKeisan = 11 Then
            ' The area and wall-length line diagram can be chosen only when TairyokuKeisan is
            ' exactly 11.
            Check面積壁長ライン図.Enabled = True
        Else
            Check面積壁長ライン図.Enabled = False
        End If

        ' TaiShindan = 1 disables the horizontal diaphragm option. Any other value disables the
        ' degradation and caution options instead and enables plan degradation.
        If TaiShindan = 1 Then
            Check水平構面.Enabled = False
        Else
            Check劣化度低減.Enabled = False
            Check注意事項.Enabled = False
            Check平面劣化.Enabled = True
        End If

        If GRIDONCHK = True Then
            Checkグリッド印刷.Checked = True
        Else
            Checkグリッド印刷.Checked = False
        End If

        Text軸組Ｘ方向Ｙ名.Text = ""
        Text軸組Ｙ方向Ｘ名.Text = ""
        Text軸組斜め軸.Text = ""

        ' Kaidate 0 disables every 2nd- and 3rd-floor option, and Kaidate 1 disables only the
        ' 3rd-floor ones. Other values leave them as they are here.
        If Kaidate = 0 Then
            Check平面２階.Enabled = False
            Check平面３階.Enabled = False

            Check水平構２階.Enabled = False
            Check水平構３階.Enabled = False

            Check耐力要２階.Enabled = False
            Check耐力要３階.Enabled = False
        ElseIf Kaidate = 1 Then
            Check平面３階.Enabled = False
            Check水平構３階.Enabled = False
            Check耐力要３階.Enabled = False
        End If

        '<<壁選択>> 【052】 印刷チェックリスト上 2012.3.26
        _isFirstPass = False
        ' Wall-spec sheet 1 is enabled and checked when any KabeYoso row from 0 to 19 has column 6
        ' above 0. The loop stops at the first hit, and _isFirstPass records whether one was
        ' found.
        For i = 0 To 19
            If KabeYoso(i, 6) > 0 Then
                Check壁仕様１.Enabled = True
                Check壁仕様１.Checked = True
                _isFirstPass = True
                Exit For
            End If
        Next
        If _isFirstPass = False Then
            Check壁仕様１.Enabled = False
            Check壁仕様１.Checked = False
        End If
        _isLastPass = False
        ' The same test over rows 20 to 39 decides wall-spec sheet 2, and the result goes to
        ' _isLastPass.
        For i = 20 To 39
            If KabeYoso(i, 6) > 0 Then
                Check壁仕様２.Enabled = True
                Check壁仕様２.Checked = True
                _isLastPass = True
                Exit For
            End If
        Next
        If _isLastPass = False Then
            Check壁仕様２.Enabled = False
            Check壁仕様２.Checked = False
        End If

        ' Only KanaKeisanCHK = 1 keeps GroupBox2 usable. _allowSecondGroup is cleared here but
        ' never set to True in this method.
        If KanaKeisanCHK <> 1 Then
            GroupBox2.Enabled = False
            _allowSecondGroup = False
        End If

        ' With no axis lines, the X and Y framing options are unchecked and disabled along with
        ' their labels and name boxes.
        If SinCount = 0 Then
            Check軸組Ｘ方向.Checked = False
            Check軸組Ｘ方向.Enabled = False
            Label1.Enabled = False
            Label2.Enabled = False
            Text軸組Ｘ方向Ｙ名.Enabled = False

            Check軸組Ｙ方向.Checked = False
            Check軸組Ｙ方向.Enabled = False
            Label3.Enabled = False
            Label5.Enabled = False
            Text軸組Ｙ方向Ｘ名.Enabled = False
        End If
        If NanameSinCount = 0 Then
            Check軸組斜め方向.Checked = False
            Check軸組斜め方向.Enabled = False
            Label4.Enabled = False
            Label6.Enabled = False
            Text軸組斜め軸.Enabled = False
        End If

        ' YTori becomes the smallest nonzero column-9 value among axis rows with column 0 = 2 and
        ' column 7 = 2. A first match of 0 leaves YTori at 0, so the next match sets it again. For
        ' values 0, 5, 3 the trace gives 0, then 5, then 3.
        YTori = 0
        For i = 1 To SinCount
            If SinData(i, 0) = 2 And SinData(i, 7) = 2 Then
                If YTori = 0 Then
                    YTori = SinData(i, 9)
                Else
                    If YTori > SinData(i, 9) AndAlso SinData(i, 9) <> 0 Then
                        YTori = SinData(i, 9)
                    End If
                End If
            End If
        Next
        ' If no such nonzero value exists, X-direction framing and the N-value list are disabled.
        If YTori = 0 Then
            Check軸組Ｘ方向.Enabled = False
            Check軸組Ｘ方向.Checked = False

            CheckＮ値一覧.Enabled = False
            CheckＮ値一覧.Checked = False
        End If

        ' The same minimum search for column 0 = 1 gives XTori. When XTori is 0, Y-direction
        ' framing and the N-value list are disabled.
        XTori = 0
        For i = 1 To SinCount
            If SinData(i, 0) = 1 And SinData(i, 7) = 2 Then
                If XTori = 0 Then
                    XTori = SinData(i, 9)
                Else
                    If XTori > SinData(i, 9) AndAlso SinData(i, 9) <> 0 Then
                        XTori = SinData(i, 9)
                    End If
                End If
            End If
        Next
        If XTori = 0 Then
            Check軸組Ｙ方向.Enabled = False
            Check軸組Ｙ方向.Checked = False

            CheckＮ値一覧.Enabled = False
            CheckＮ値一覧.Checked = False
        End If

        ' Slots 409 to 413 each restore one checkbox. Only an exact value of 1 checks it.
        _exportState = Val(KankyoSettei(409))
        If _exportState = 1 Then
            Check金物数量.Checked = True
        Else
            Check金物数量.Checked = False
        End If

        If Val(KankyoSettei(410)) = 1 Then
            Check壁倍率表示.Checked = True
        Else
            Check壁倍率表示.Checked = False
        End If

        If Val(KankyoSettei(411)) = 1 Then
            CheckＮ値表示.Checked = True
        Else
            CheckＮ値表示.Checked = False
        End If

        If Val(KankyoSettei(412)) = 1 Then
            Check室名表示.Checked = True
        Else
            Check室名表示.Checked = False
        End If

        If Val(KankyoSettei(413)) = 1 Then
            Check頁印刷中央下.Checked = True
        Else
            Check頁印刷中央下.Checked = False
        End If


        ' Kaidate = 2 disables framing, the N-value list and the supplementary notes, whatever the
        ' earlier checks decided.
        If Kaidate = 2 Then
            Check軸組Ｘ方向.Enabled = False
            Check軸組Ｙ方向.Enabled = False
            Check軸組斜め方向.Enabled = False

            CheckＮ値一覧.Enabled = False
            Check補足説明.Enabled = False
        End If

        ' Select-all-pages starts checked unless KanaKeisanCHK is 0.
        If KanaKeisanCHK = 0 Then
            Check全頁選択.Checked = False
        Else
            Check全頁選択.Checked = True
        End If

        Radio全頁印刷有.Checked = True

        Checkカラー印刷.Checked = False

        ' This must run after the storey and axis checks, since it colours blue only the framing
        ' options still enabled, plus the shrink checkbox itself.
        If Check縮小印刷.Checked = True Then
            If Check軸組Ｘ方向.Enabled = True Then Check軸組Ｘ方向.ForeColor = Color.Blue
            If Check軸組Ｙ方向.Enabled = True Then Check軸組Ｙ方向.ForeColor = Color.Blue
            If Check軸組斜め方向.Enabled = True Then Check軸組斜め方向.ForeColor = Color.Blue

            Check縮小印刷.ForeColor = Color.Blue

        End If


        _isCentered = True

        'プリンター名列挙

        Dim strPrinter As String
        プリンター列挙List.Items.Clear()

        ' Installed printer names pass through プリンター列挙List as strings into the combo box. The list
        ' box is emptied afterwards, so it only serves as staging.
        For Each objPrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters()
            '使用プリンタのリストボックス化
            プリンター列挙List.Items.Add(objPrinter)
        Next
        For i = 0 To プリンター列挙List.Items.Count - 1
            objPrinter = プリンター列挙List.Items(i).ToString
            Comboプリンター.Items.Add(objPrinter)
        Next
        プリンター列挙List.Items.Clear()

        Dim insatsu As System.Drawing.Printing.PrintDocument
        insatsu = New System.Drawing.Printing.PrintDocument
        ' A fresh PrintDocument reports the system default printer. The saved printer in slot 60
        ' takes priority; if both are empty, the combo text is left alone.
        strPrinter = insatsu.PrinterSettings.PrinterName
        Pinsatu = KankyoSettei(60)
        If Pinsatu = "" Then
            If strPrinter <> "" Then
                Comboプリンター.Text = strPrinter
            End If
        Else
            Comboプリンター.Text = Pinsatu
        End If

        If Val(KankyoSettei(400)) = 0 Then
            Check給紙方法.Checked = False
        Else
            Check給紙方法.Checked = True
        End If
        Combo給紙.Text = ""
        ' The paper-source combo is enabled only when slot 400 is nonzero, and only then is it
        ' filled from slot 401.
        If Check給紙方法.Checked = False Then
            Combo給紙.Enabled = False
        Else
            Combo給紙.Text = KankyoSettei(401)
        End If

        If Val(KankyoSettei(414)) = 1 Then
            Checkズレ修正.Checked = True
        Else
            Checkズレ修正.Checked = False
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' From here on, an error shows the second message instead of the first.
        MessageFlag = 1
        ' Report number 2 relabels the required-capacity checkbox.
        If HokokusyoBango = 2 Then
            Check必要保有耐力.Text = "報告不用"
        End If

        ' Each of the twelve loops counts the leading rows of one table whose column 1 is nonzero,
        ' scanning rows 1 to 100 and stopping at the first zero. If rows 1 to 7 are filled and row
        ' 8 is 0, the count is 7. If all 100 rows are nonzero, nothing is assigned and the count
        ' keeps its old value. The digit in the table name selects index 1 to 3, and UX, DX, LY
        ' and RY fill _pageCounts, _floorCounts, _wallCounts and _hardwareCounts.
        For i = 1 To 100
            If KabeJusokuData1UX(i, 1) = 0 Then
                _pageCounts(1) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData1DX(i, 1) = 0 Then
                _floorCounts(1) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData1LY(i, 1) = 0 Then
                _wallCounts(1) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData1RY(i, 1) = 0 Then
                _hardwareCounts(1) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData2UX(i, 1) = 0 Then
                _pageCounts(2) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData2DX(i, 1) = 0 Then
                _floorCounts(2) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData2LY(i, 1) = 0 Then
                _wallCounts(2) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData2RY(i, 1) = 0 Then
                _hardwareCounts(2) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData3UX(i, 1) = 0 Then
                _pageCounts(3) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData3DX(i, 1) = 0 Then
                _floorCounts(3) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData3LY(i, 1) = 0 Then
                _wallCounts(3) = i - 1
                Exit For
            End If
        Next

        For i = 1 To 100
            If KabeJusokuData3RY(i, 1) = 0 Then
                _hardwareCounts(3) = i - 1
                Exit For
            End If
        Next

        CheckDataFileSize()

        '[立面図]ダンパー引き寄せ法、判定 立面図にダンパーが有るか
        _isLeftSide = False
        _isRightSide = False
        ' The damper scan runs only when DanperUMUchk is set. Both grids are cleared first, so
        ' counts from an earlier load do not add up.
        If DanperUMUchk = True Then

            For ii As Integer = 0 To 3
                For jj As Integer = 0 To 1
                    _leftGrid(ii, jj) = 0
                    _rightGrid(ii, jj) = 0
                Next
            Next

            ' Type-200 rows are counted by floor (column 8 from 1 to 3) and by column 10 code: 0
            ' or 2 go to the right grid column 0, 1 or 3 to the left grid column 0, 4 or 6 to the
            ' right grid column 1, and 5 or 7 to the left grid column 1. Other codes and floors
            ' are ignored, so grid row 0 stays at 0.
            For i = 1 To LineCount
                If CadData(i, 8) = 1 And CadData(i, 0) = 200 Then
                    If CadData(i, 10) = 0 Or CadData(i, 10) = 2 Then
                        _rightGrid(1, 0) = _rightGrid(1, 0) + 1
                    ElseIf CadData(i, 10) = 1 Or CadData(i, 10) = 3 Then
                        _leftGrid(1, 0) = _leftGrid(1, 0) + 1
                    ElseIf CadData(i, 10) = 4 Or CadData(i, 10) = 6 Then
                        _rightGrid(1, 1) = _rightGrid(1, 1) + 1
                    ElseIf CadData(i, 10) = 5 Or CadData(i, 10) = 7 Then
                        _leftGrid(1, 1) = _leftGrid(1, 1) + 1
                    End If
                ElseIf CadData(i, 8) = 2 And CadData(i, 0) = 200 Then
                    If CadData(i, 10) = 0 Or CadData(i, 10) = 2 Then
                        _rightGrid(2, 0) = _rightGrid(2, 0) + 1
                    ElseIf CadData(i, 10) = 1 Or CadData(i, 10) = 3 Then
                        _leftGrid(2, 0) = _leftGrid(2, 0) + 1
                    ElseIf CadData(i, 10) = 4 Or CadData(i, 10) = 6 Then
                        _rightGrid(2, 1) = _rightGrid(2, 1) + 1
                    ElseIf CadData(i, 10) = 5 Or CadData(i, 10) = 7 Then
                        _leftGrid(2, 1) = _leftGrid(2, 1) + 1
                    End If
                ElseIf CadData(i, 8) = 3 And CadData(i, 0) = 200 Then
                    If CadData(i, 10) = 0 Or CadData(i, 10) = 2 Then
                        _rightGrid(3, 0) = _rightGrid(3, 0) + 1
                    ElseIf CadData(i, 10) = 1 Or CadData(i, 10) = 3 Then
                        _leftGrid(3, 0) = _leftGrid(3, 0) + 1
                    ElseIf CadData(i, 10) = 4 Or CadData(i, 10) = 6 Then
                        _rightGrid(3, 1) = _rightGrid(3, 1) + 1
                    ElseIf CadData(i, 10) = 5 Or CadData(i, 10) = 7 Then
                        _leftGrid(3, 1) = _leftGrid(3, 1) + 1
                    End If
                End If
            Next

            ' A nonzero count in any cell of either grid sets _isLeftSide.
            For ii As Integer = 0 To 3
                For jj As Integer = 0 To 1
                    If _leftGrid(ii, jj) > 0 Then
                        _isLeftSide = True
                    End If
                    If _rightGrid(ii, jj) > 0 Then
                        _isLeftSide = True
                    End If
                Next
            Next

        End If
        '[平面図]追加説明の有無
        If Danper2UMUchk = True Then

            ' Collects type-201 notes whose column 14 is numerically nonzero and whose column 5 is
            ' not blank. Columns 5, 14 and 15 are joined with line breaks, and a linear comparison
            ' skips exact duplicates, so ListBox3 keeps each text once in first-seen order.
            ListBox3.Items.Clear()
            For i = 1 To LineCount
                If CadData(i, 0) = 201 And Val(CadData(i, 14)) <> 0 AndAlso CadData(i, 5) <> "" Then
                    _currentText = CadData(i, 5) & vbCrLf & CadData(i, 14) & vbCrLf & CadData(i, 15)

                    If ListBox3.Items.Count = 0 Then
                        ListBox3.Items.Add(_currentText)
                    Else
                        Dim found As Boolean = False
                        For ii As Integer = 0 To ListBox3.Items.Count - 1
                            If _currentText = ListBox3.Items(ii).ToString Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            ListBox3.Items.Add(_currentText)
                        End If
                    End If
                End If
            Next
            ' _isRightSide is set only when at least one note was collected.
            If ListBox3.Items.Count > 0 Then
                _isRightSide = True
            End If

        End If
        ' KabeSujiHoseiChk becomes true when any of the three per-floor reduction counts is
        ' positive.
        If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
            KabeSujiHoseiChk = True
        Else
            KabeSujiHoseiChk = False
        End If

        ' ==============================================================================
        'プレビューウィンドウ「印刷（Ｐ）」ボタンを使用禁止_2010.5.6
        ' ==============================================================================
        If oToolStrip1 IsNot Nothing Then
            '無効化する
            oToolStrip1.Items(Messages.ils).Enabled = False
            '見えないようにする
            oToolStrip1.Items(Messages.ils).Visible = False
        End If
        ' ==============================================================================
        'プレビューウィンドウ「印刷（Ｐ）」ボタンを使用禁止_2010.5.6
        ' ==============================================================================
        Exit Sub
' MessageFlag 0 means the failure came before printer setup finished, and 1 means it came after.
' Either way the form is closed, so a half-initialised dialog is never shown.
errorhandle:
        If MessageFlag = 0 Then
            MessageBox.Show("現在のデータ计算は、数分程度の时间か、" & vbCrLf & _
                            "存在要素が极めて多い时间が掛かります。" & vbCrLf & _
                            "しばらくお侍ち下さい。", "印刷设定", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        If MessageFlag = 1 Then
            MessageBox.Show("印刷设定を开始するデータの准备中に" & vbCrLf & _
                            "错误が発生しました。", "印刷设定", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        Me.Close()
    End Sub

End Class
End Namespace
