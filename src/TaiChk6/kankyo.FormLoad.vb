' Fills the environment-settings form from shared global settings and from the string table
' KankyoSettei when the form loads. KankyoChk picks between two layouts. When it is true, the form
' shows the full CAD settings tabs, puts every stored option into its radio button, check box or
' text box, and checks which command FindAssociatedCommand reports for the "txt"/"tbl" pair. When
' it is false, a compact panel (GroupBox75) lists kana codes and hardware names in labels, and the
' Set and Cancel buttons are hidden. KankyoFormChk and _isReady are set to True on entry, but only
' the CAD branch clears _isReady again at its end.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The window is placed relative to maincad, so maincad must already have its position when
    ''' this runs. Most radio groups below are set with independent If tests, so a stored value
    ''' outside the handled range leaves the group's designer default untouched.
    ''' </summary>
    Private Sub FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim exeTail As String
        Dim exeLower As String
        Dim work As String

        ' Starts empty and only gets a value in the file-association branch, where empty means no
        ' associated command was found.
        Dim schk As String = ""
        KankyoFormChk = True
        _isReady = True
        _currentIndex = 0
        ' Offsets the dialog 130 pixels right and 70 pixels down from the main window's top-left
        ' corner.
        Me.Left = maincad.Left + 130
        Me.Top = maincad.Top + 70
        If KankyoChk Then
            Me.Width = 580
            Me.Height = 493
            Me.Text = "CADの環境条件の設定"
            GroupBox75.Visible = False

            ' Clears KaberyoSaiKeisanChk and stops maincad.Timer2 while the CAD settings form is
            ' loading; nothing in this method turns them back on.
            KaberyoSaiKeisanChk = False
            maincad.Timer2.Enabled = False

            Me.TabControl1.Left = 0
            Me.TabControl1.Top = 0

            ' A new TabPageVisibility is built over TabControl1 on each load, and the tab pages at
            ' indices 6 and 7 are hidden through it.
            _projectOptions = New TabPageVisibility(Me.TabControl1)

            _projectOptions.ChangeTabPageVisible(6, False)
            _projectOptions.ChangeTabPageVisible(7, False)


            Check室名リスト行間.Checked = GyokanChk
            ' Only the widths 3 to 6 map to a radio button; any other value leaves the group as
            ' designed.
            If SitumeiHyoHaba = 3 Then
                Radio文字3.Checked = True
            ElseIf SitumeiHyoHaba = 4 Then
                Radio文字4.Checked = True
            ElseIf SitumeiHyoHaba = 5 Then
                Radio文字5.Checked = True
            ElseIf SitumeiHyoHaba = 6 Then
                Radio文字6.Checked = True
            End If

            ' Key 20 of KankyoSettei is shown as raw text, with no Val or Format applied.
            Textグリッド寸法.Text = KankyoSettei(20)
            ' GridColor values 0 to 3 run from pale to dark; each is tested on its own.
            If GridColor = 0 Then '淡
                Radioグリッド淡.Checked = True
            End If

            If GridColor = 1 Then 'やや淡
                Radioグリッドやや淡.Checked = True
            End If

            If GridColor = 2 Then 'やや濃
                Radioグリッドやや濃.Checked = True
            End If

            If GridColor = 3 Then '濃
                Radioグリッド濃.Checked = True
            End If

            ' With the grid turned off, the four colour radios are disabled and their background
            ' is reset to the system Control colour. With the grid on, their Enabled state is left
            ' as it is.
            If GRIDONCHK = True Then
                Checkグリッド表示.Checked = True
            Else
                Checkグリッド表示.Checked = False
                Radioグリッド淡.Enabled = False
                Radioグリッドやや淡.Enabled = False
                Radioグリッド濃.Enabled = False
                Radioグリッドやや濃.Enabled = False

                Radioグリッド淡.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radioグリッドやや淡.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radioグリッドやや濃.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radioグリッド濃.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            End If
            Check部屋中グリッド印刷.Checked = GRIDinsatuCHK
            Check視認性向上.Checked = GRIDColorUpCHK

            ' Val turns the stored strings into numbers, and unreadable text gives 0. For example,
            ' Val("abc") = 0 selects GridLineXRadio1, while Val("2.7") = 2.7 matches no radio and
            ' leaves the X group unchanged.
            _stateValue2 = Val(KankyoSettei(300))
            _stateValue3 = Val(KankyoSettei(301))
            _stateValue4 = Val(KankyoSettei(302))
            If _stateValue2 = 0 Then
                GridLineXRadio1.Checked = True
            End If

            If _stateValue2 = 1 Then
                GridLineXRadio2.Checked = True
            End If

            If _stateValue2 = 2 Then
                GridLineXRadio3.Checked = True
            End If

            If _stateValue2 = 3 Then
                GridLineXRadio4.Checked = True
            End If

            If _stateValue2 = 4 Then
                GridLineXRadio5.Checked = True
            End If

            If _stateValue2 = 5 Then
                GridLineXRadio6.Checked = True
            End If

            If _stateValue2 = 6 Then
                GridLineXRadio7.Checked = True
            End If

            ' The Y grid-line group follows the same 0 to 6 mapping as X, read from key 301.
            If _stateValue3 = 0 Then
                GridLineYRadio1.Checked = True
            End If

            If _stateValue3 = 1 Then
                GridLineYRadio2.Checked = True
            End If

            If _stateValue3 = 2 Then
                GridLineYRadio3.Checked = True
            End If

            If _stateValue3 = 3 Then
                GridLineYRadio4.Checked = True
            End If

            If _stateValue3 = 4 Then
                GridLineYRadio5.Checked = True
            End If

            If _stateValue3 = 5 Then
                GridLineYRadio6.Checked = True
            End If

            If _stateValue3 = 6 Then
                GridLineYRadio7.Checked = True
            End If

            ' CAD作業原点
            If _stateValue4 = 0 Then
                Radio原点左下.Checked = True
            End If

            ' The work-origin codes 0 to 3 stand for bottom-left, top-left, top-right and
            ' bottom-right, read from key 302.
            If _stateValue4 = 1 Then
                Radio原点左上.Checked = True
            End If

            If _stateValue4 = 2 Then
                Radio原点右上.Checked = True
            End If

            If _stateValue4 = 3 Then
                Me.Radio原点右下.Checked = True
            End If

            Check許容偏心距離表示.Checked = KyoyoHensinChk

            Text吸着距離.Text = Gosa

            ' The seismic-device base, height, width and division values go straight into text
            ' boxes without formatting.
            Text制震基点.Text = Ykiten
            Text制震高.Text = YHeight
            Text制震幅.Text = Yhaba
            Text制震分割.Text = Ybunkatu
            Text作図誤差.Text = SakuzuGosa

            ' The scale display codes 0 to 4 map to ScaleRadio0 to ScaleRadio4.
            If ScaleHyoji = 0 Then
                ScaleRadio0.Checked = True
            End If

            If ScaleHyoji = 1 Then
                ScaleRadio1.Checked = True
            End If

            If ScaleHyoji = 2 Then
                ScaleRadio2.Checked = True
            End If

            If ScaleHyoji = 3 Then
                ScaleRadio3.Checked = True
            End If

            If ScaleHyoji = 4 Then
                ScaleRadio4.Checked = True
            End If

            '斜め表示
            If NanameMojiHyojiChk Then
                Check斜め表示.Checked = True
            Else
                Check斜め表示.Checked = False
            End If


            'Ｙ方向表示
            If YWallTextDisplayChk Then
                CheckＹ方向表示.Checked = True
            Else
                CheckＹ方向表示.Checked = False
            End If
            'サブパネル表示
            If SubPaneiHyoji Then
                サブパネル表示Check.Checked = True
            Else
                サブパネル表示Check.Checked = False
            End If
            '基面線表示倍率
            If HyojiKakudairitu = 1 Then
                ' The ratio is 1-based, so 0 selects no radio button.
                Radio表示1.Checked = True
            ElseIf HyojiKakudairitu = 2 Then
                Radio表示2.Checked = True
            ElseIf HyojiKakudairitu = 3 Then
                Radio表示3.Checked = True
            ElseIf HyojiKakudairitu = 4 Then
                Radio表示4.Checked = True
            ElseIf HyojiKakudairitu = 5 Then
                Radio表示5.Checked = True
            End If




            ' The standard screen ratio is also 1-based, from 1 to 5.
            If HyojunBairitu = 1 Then
                ScreenStandardRadio1.Checked = True
            End If

            If HyojunBairitu = 2 Then
                ScreenStandardRadio2.Checked = True
            End If

            If HyojunBairitu = 3 Then
                ScreenStandardRadio3.Checked = True
            End If

            If HyojunBairitu = 4 Then
                ScreenStandardRadio4.Checked = True
            End If

            If HyojunBairitu = 5 Then
                ScreenStandardRadio5.Checked = True
            End If


            'ズーム倍率設定
            If ZoomBaiRitu = 2 Then
                ' The zoom ratio starts at 2, so a stored 1 leaves all ZoomRadio buttons
                ' unchecked.
                ZoomRadio2.Checked = True
            ElseIf ZoomBaiRitu = 3 Then
                ZoomRadio3.Checked = True
            ElseIf ZoomBaiRitu = 4 Then
                ZoomRadio4.Checked = True
            ElseIf ZoomBaiRitu = 5 Then
                ZoomRadio5.Checked = True
            ElseIf ZoomBaiRitu = 6 Then
                ZoomRadio6.Checked = True
            End If

            Check矢印操作.Checked = IdoKakuninCHK


            Checkフォームタイトル.Checked = FormNameChk

            Check自動保存.Checked = JidoHozonChk

            ' When auto-save is off, the time box is cleared and disabled, so the stored
            ' JidoHozonTime is not shown until auto-save is turned on.
            If JidoHozonChk = True Then

                Label16.Enabled = True
                Label17.Enabled = True

                Text自動保存時間.Text = JidoHozonTime

                Text自動保存時間.Enabled = True

            Else

                Label16.Enabled = False
                Label17.Enabled = False

                Text自動保存時間.Text = ""

                Text自動保存時間.Enabled = False


            End If


            ' Copies the loaded auto-save state into _isDirty.
            _isDirty = Check自動保存.Checked

            '建物表示座標
            If 1 Then
                ' The condition is the constant 1, so the display coordinates are always copied.
                Text表示座標.Text = DisplayCoords
            End If


            '重複チェック
            Check床重複.Checked = DuplicatePresentChk
            'bal印刷方法
            CheckＢａｌ印刷方法.Checked = BalconyPrintChk

            Check壁厚太く.Checked = KabeHotomeChk

            Check壁色黒.Checked = KabeIroChk


            'DATE印刷
            If DATEinsatu = 0 Then
                ' DATEinsatu 0 selects date-and-time printing and 1 selects date-only printing.
                Radio日時印刷.Checked = True

            ElseIf DATEinsatu = 1 Then
                Radio日付印刷.Checked = True

            End If

            ' Only the value 1 counts as on. Any other value unchecks the box and disables both
            ' date radios, greying their background as the grid radios are greyed.
            If DATEinsatuCHK = 1 Then
                Check日時印刷.Checked = True

            Else

                Check日時印刷.Checked = False
                Radio日時印刷.Enabled = False
                Radio日付印刷.Enabled = False

                Radio日時印刷.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio日付印刷.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)



            End If

            '保存方法
            If FozonHenkoChk2 Then
                ' FozonHenkoChk2 takes priority. When it is set, the save-method box is forced
                ' unchecked and disabled whatever FozonHenkoChk holds. Label23 is disabled in that
                ' case and when neither flag is set, and stays enabled only when FozonHenkoChk
                ' alone is set.
                Check保存方式変更.Checked = True

                Check保存方法変更.Enabled = False

                Check保存方法変更.Checked = False
                Label23.Enabled = False
            Else
                Check保存方式変更.Checked = False
                If FozonHenkoChk Then
                    Check保存方法変更.Checked = True
                Else
                    Check保存方法変更.Checked = False
                    Label23.Enabled = False
                End If
            End If

            If FileHozonChk = True Then
                CheckFile保存方法.Checked = True
            Else
                CheckFile保存方法.Checked = False
            End If


            ' The font name is compared exactly, so any other name, including an empty one,
            ' selects the MS Mincho radio.
            If SharedState.InsatuFont = ("ＭＳ ゴシック") Then
                RadioＭＳゴシック.Checked = True
            Else
                MsMinchoRadio.Checked = True
            End If

            If DFOuterChk Then
                Check出力WEE.Checked = True
            Else
                Check出力WEE.Checked = False
            End If

            TextＤＸＦ文字制限.Text = DxfCharCount
            TextＤＸＦ柱幅.Text = DxfHasiraHaba

            ' DxfCADType 1 means general CAD and 0 means DRACAD; other values select neither.
            If DxfCADType = 1 Then
                RadioDXFＣＡＤ一般.Checked = True
            End If

            If DxfCADType = 0 Then
                RadioDXFＤＲＡＣＡＤ.Checked = True
            End If

            Text斜め壁誤差.Text = NanameGosa

            ' The saved text is the CheckBox's own "True" (Messages.jue) when on. Key 280 below
            ' uses the same rule.
            If KankyoSettei(100) = Messages.jue() Then
                ContinuousWallUnder900CheckBox.Checked = True

            Else

                ContinuousWallUnder900CheckBox.Checked = False
            End If


            ' These are set to True on every load, so no stored value is read for them.
            Check壁位置階数.Checked = True
            DFJokaiChk = True

            '入力する壁の階数設定
            If FloorDisplayNo = 0 Then
                ' FloorDisplayNo 0 to 19 maps in order to Radio壁A through Radio壁T. For example, 5
                ' selects Radio壁F.
                Radio壁A.Checked = True
            End If

            If FloorDisplayNo = 1 Then
                Radio壁B.Checked = True
            End If

            If FloorDisplayNo = 2 Then
                Radio壁C.Checked = True
            End If

            If FloorDisplayNo = 3 Then
                Radio壁D.Checked = True
            End If

            If FloorDisplayNo = 4 Then
                Radio壁E.Checked = True
            End If

            If FloorDisplayNo = 5 Then
                Radio壁F.Checked = True
            End If

            If FloorDisplayNo = 6 Then
                Radio壁G.Checked = True
            End If

            If FloorDisplayNo = 7 Then
                Radio壁H.Checked = True
            End If

            If FloorDisplayNo = 8 Then
                Radio壁I.Checked = True
            End If

            If FloorDisplayNo = 9 Then
                Radio壁J.Checked = True
            End If

            If FloorDisplayNo = 10 Then
                Radio壁K.Checked = True
            End If

            If FloorDisplayNo = 11 Then
                Radio壁L.Checked = True
            End If

            If FloorDisplayNo = 12 Then
                Radio壁M.Checked = True
            End If

            If FloorDisplayNo = 13 Then
                Radio壁N.Checked = True
            End If

            If FloorDisplayNo = 14 Then
                Radio壁O.Checked = True
            End If

            If FloorDisplayNo = 15 Then
                Radio壁P.Checked = True
            End If

            If FloorDisplayNo = 16 Then
                Radio壁Q.Checked = True
            End If

            If FloorDisplayNo = 17 Then
                Radio壁R.Checked = True
            End If

            If FloorDisplayNo = 18 Then
                Radio壁S.Checked = True
            End If

            If FloorDisplayNo = 19 Then
                Radio壁T.Checked = True
            End If

            ' Floors 1 to 3 of UtinoriKabeTaka are read; index 0 is not shown here.
            Text壁内法１階.Text = UtinoriKabeTaka(1)
            Text壁内法２階.Text = UtinoriKabeTaka(2)
            Text壁内法３階.Text = UtinoriKabeTaka(3)
            ' KeijoWarimasiChk and KaikoKijunTairyokuChk count as on only when they equal 1.
            If KeijoWarimasiChk = 1 Then
                Check任意形状割増.Checked = True
            Else
                Check任意形状割増.Checked = False
            End If

            If KaikoKijunTairyokuChk = 1 Then
                Check精密有開口.Checked = True
            Else
                Check精密有開口.Checked = False

            End If

            If RekkaTeigenChk Then
                Check精密劣化低減.Checked = True
            Else
                Check精密劣化低減.Checked = False
            End If

            If KetaHyojiChk Then
                Check壁長桁数変更.Checked = True
            Else
                Check壁長桁数変更.Checked = False
            End If

            ' Unlike the flags around it, any nonzero Jusoku31Chk checks the box, so 2 also counts
            ' as on.
            If Jusoku31Chk = 0 Then
                Check精算法表31.Checked = False
            Else
                Check精算法表31.Checked = True
            End If

            If KisoSiyoPrnChk = 1 Then
                Check基礎仕様表示.Checked = True
            Else
                Check基礎仕様表示.Checked = False
            End If

            ' The wall heights are formatted with Messages.WallHeightFormat, and this formatted
            ' text is what the boxes show after load.
            Text壁内法１階.Text = Format(UtinoriKabeTaka(1), Messages.WallHeightFormat())
            Text壁内法２階.Text = Format(UtinoriKabeTaka(2), Messages.WallHeightFormat())
            Text壁内法３階.Text = Format(UtinoriKabeTaka(3), Messages.WallHeightFormat())


            ' Key 280 is read with the same Messages.jue rule as key 100. A match selects N-value
            ' method 1; any other text, including an empty entry, selects method 2, so exactly one
            ' of the two radios ends up checked.
            If KankyoSettei(280) = Messages.jue() Then
                _isSyncing = True
            Else
                _isSyncing = False

            End If

            If _isSyncing = True Then
                RadioＮ値計算１.Checked = True
            Else
                RadioＮ値計算２.Checked = True

            End If

            ' TSBairitudataChk is always set to True and radio 1 is checked first, and then
            ' DFTSBairitudataChk decides the final choice between radio 1 and radio 2.
            TSBairitudataChk = True
            Radio壁倍率変換１.Checked = True

            If DFTSBairitudataChk Then
                Radio壁倍率変換１.Checked = True
            Else
                Radio壁倍率変換２.Checked = True
            End If

            ' The board-consideration and three-decimal flags count as on only when they equal 1.
            If DFTSdataChk1 = 1 Then
                Check石膏ボード考慮.Checked = True
            Else
                Check石膏ボード考慮.Checked = False
            End If

            If DFTSdataChk2 = 1 Then
                Checkその他ボード考慮.Checked = True
            Else
                Checkその他ボード考慮.Checked = False
            End If


            If DFTSdataChk3 = 1 Then
                Check壁倍率３位.Checked = True
            Else
                Check壁倍率３位.Checked = False
            End If

            ' Keys 285 and 286 go through Val and then Messages.CoefficientFormat, so a
            ' non-numeric entry is shown as 0 in that format.
            Text建物地震地域係数.Text = Format(Val(KankyoSettei(285)), Messages.CoefficientFormat())
            Text標準せん断力係数.Text = Format(Val(KankyoSettei(286)), Messages.CoefficientFormat())


            ' Kanamono indices 0 to 10 fill the eleven hardware boxes in order.
            Text仕様１金物１.Text = Kanamono(0)
            Text仕様１金物２.Text = Kanamono(1)
            Text仕様１金物３.Text = Kanamono(2)
            Text仕様１金物４.Text = Kanamono(3)
            Text仕様１金物５.Text = Kanamono(4)
            Text仕様１金物６.Text = Kanamono(5)
            Text仕様１金物７.Text = Kanamono(6)
            Text仕様１金物８.Text = Kanamono(7)
            Text仕様１金物９.Text = Kanamono(8)
            Text仕様１金物１０.Text = Kanamono(9)
            Text仕様１金物１１.Text = Kanamono(10)

            ' HDhyojiChk indices 0 to 5 drive the six hold-down check boxes, and only the value 1
            ' checks a box.
            If HDhyojiChk(0) = 1 Then
                Check仕様１有18.Checked = True
            Else
                Check仕様１有18.Checked = False
            End If

            If HDhyojiChk(1) = 1 Then
                Check仕様１有28.Checked = True
            Else
                Check仕様１有28.Checked = False
            End If

            If HDhyojiChk(2) = 1 Then
                Check仕様１有37.Checked = True
            Else
                Check仕様１有37.Checked = False
            End If

            If HDhyojiChk(3) = 1 Then
                Check仕様１有47.Checked = True
            Else
                Check仕様１有47.Checked = False
            End If

            If HDhyojiChk(4) = 1 Then
                Check仕様１有56.Checked = True
            Else
                Check仕様１有56.Checked = False
            End If

            If HDhyojiChk(5) = 1 Then
                Check仕様１有56超.Checked = True
            Else
                Check仕様１有56超.Checked = False
            End If

            'ＨＡＳＰ確認方法
            If HaspChkHoho = 0 Then
                ' HaspChkHoho 0, 1 and 2 select the three check-method radios.
                RadioＨＡＳＰ確認１.Checked = True

            ElseIf HaspChkHoho = 1 Then
                RadioＨＡＳＰ確認２.Checked = True

            ElseIf HaspChkHoho = 2 Then
                RadioＨＡＳＰ確認３.Checked = True

            End If

            CheckＨＡＳＰ起動同時終了.Checked = HaspDojiSyuryoChk

            ' When PTypeChk is 1, the association controls are disabled and no lookup is made.
            If PTypeChk = 1 Then
                GroupBox22.Enabled = False
                Button関連付設定.Enabled = False
                Button関連付解除.Enabled = False

            Else
                ' The command and the executable path are both lowercased, so the InStr tests
                ' below ignore letter case.
                work = FindAssociatedCommand("txt", "tbl")
                schk = work.ToLower
                work = Application.ExecutablePath
                exeTail = work.ToLower
                exeLower = work.ToLower
                ' Each pass drops everything up to and including the "b" of the first "bin" and
                ' stops once none is left, at most eleven passes. For example, "c:\app\bin\x.exe"
                ' becomes "in\x.exe" after one pass and stays so. A path with no "bin" is kept
                ' whole.
                For i As Integer = 0 To 10
                    If InStr(exeTail, "bin") > 0 Then
                        exeTail = Mid(exeTail, InStr(exeTail, "bin") + 1)
                    Else
                        Exit For
                    End If

                Next i

                ' With no associated command, only the Set button stays usable.
                If schk = "" Then
                    Button関連付解除.Enabled = False
                Else
                    ' Once an association exists, Set starts disabled. If the command contains the
                    ' path tail but not the full lowercase path, the user is told the association
                    ' has changed, and Set is enabled again.
                    Button関連付設定.Enabled = False

                    If InStr(schk, exeTail) > 0 Then


                        If InStr(schk, exeLower) <= 0 Then
                            MessageBox.Show("関連付の設定が変更されています。「設定」してください。", "TaiComPro", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Button関連付設定.Enabled = True

                        End If
                    Else
                        ' Neither the tail nor the path appears, so the association belongs to
                        ' another program. Removal stays disabled, and setting it is enabled
                        ' again here.
                        MessageBox.Show("関連付の設定はされていません。「設定」してください。", "TaiComPro", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Button関連付解除.Enabled = False
                        Button関連付設定.Enabled = True
                    End If

                End If


            End If

            ' _isReady is cleared here, so in the compact branch it keeps the True set on entry.
            _isReady = False

        Else
            ' The compact layout is shorter, shows GroupBox75 at (7, 0), and hides the tabs and
            ' both action buttons.
            Me.Width = 580
            Me.Height = 292
            Me.Text = "モデルプラザ環境条件の設定"
            GroupBox75.Left = 7
            GroupBox75.Top = 0
            GroupBox75.Visible = True
            Me.TabControl1.Visible = False
            Button設定.Visible = False
            Me.Buttonキャンセル.Visible = False


            ' Runs before any KanaITIRAN value is read into the labels below.
            Call CountKanaMatches()

            ' Row 0 of KanaITIRAN, columns 0 to 10, fills the eleven code labels, in the same
            ' column order as Kanamono below.
            Label符号1.Text = KanaITIRAN(0, 0)
            Label符号2.Text = KanaITIRAN(0, 1)
            Label符号3.Text = KanaITIRAN(0, 2)
            Label符号4.Text = KanaITIRAN(0, 3)
            Label符号5.Text = KanaITIRAN(0, 4)
            Label符号6.Text = KanaITIRAN(0, 5)
            Label符号7.Text = KanaITIRAN(0, 6)
            Label符号8.Text = KanaITIRAN(0, 7)
            Label符号9.Text = KanaITIRAN(0, 8)
            Label符号10.Text = KanaITIRAN(0, 9)
            Label符号11.Text = KanaITIRAN(0, 10)

            Label金物1.Text = Kanamono(0)
            Label金物2.Text = Kanamono(1)
            Label金物3.Text = Kanamono(2)
            Label金物4.Text = Kanamono(3)
            Label金物5.Text = Kanamono(4)
            Label金物6.Text = Kanamono(5)
            Label金物7.Text = Kanamono(6)
            Label金物8.Text = Kanamono(7)
            Label金物9.Text = Kanamono(8)
            Label金物10.Text = Kanamono(9)
            Label金物11.Text = Kanamono(10)

            ' Rows 1 and 2 fill the first-floor and second-floor labels using the same column
            ' indexing as row 0.
            Floor1Label1.Text = KanaITIRAN(1, 0)
            Label１階2.Text = KanaITIRAN(1, 1)
            Label１階3.Text = KanaITIRAN(1, 2)
            Label１階4.Text = KanaITIRAN(1, 3)
            Label１階5.Text = KanaITIRAN(1, 4)
            Label１階6.Text = KanaITIRAN(1, 5)
            Label１階7.Text = KanaITIRAN(1, 6)
            Label１階8.Text = KanaITIRAN(1, 7)
            Label１階9.Text = KanaITIRAN(1, 8)
            Label１階10.Text = KanaITIRAN(1, 9)
            Label１階11.Text = KanaITIRAN(1, 10)

            Floor2Label1.Text = KanaITIRAN(2, 0)
            Label２階2.Text = KanaITIRAN(2, 1)
            Label２階3.Text = KanaITIRAN(2, 2)
            Label２階4.Text = KanaITIRAN(2, 3)
            Label２階5.Text = KanaITIRAN(2, 4)
            Label２階6.Text = KanaITIRAN(2, 5)
            Label２階7.Text = KanaITIRAN(2, 6)
            Label２階8.Text = KanaITIRAN(2, 7)
            Label２階9.Text = KanaITIRAN(2, 8)
            Label２階10.Text = KanaITIRAN(2, 9)
            Label２階11.Text = KanaITIRAN(2, 10)

        End If

    End Sub


End Class
End Namespace
