' Reconfigures the main form and the shared calculation state whenever the user picks one of the
' two diagnosis-mode radio buttons (general or precise). The handler reads which radio is
' currently checked and, in that branch, shows or hides tab pages through the tab helper, sets the
' enabled, checked, visible and colour state of many controls, and writes mode values into
' StructuralCalc.SharedState. It also validates and clears wall and CAD data held in that shared
' state. Both branches end with RefreshAll, so the display is redrawn from the updated state. The
' precise branch uses SeimituSinKai as a counter so that only alternate invocations run its full
' setup.
Option Explicit On 

Imports VB = Microsoft.VisualBasic

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Helper through which both branches show or hide tab pages by index; the inline comments at
    ''' each call give the page names.
    ''' </summary>
    Dim _tabHelper As StructuralCalc.SharedState.TabPageVisibility

    '///// 共通
    Private Sub HandleEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button制震金具表示.Click

    End Sub

    '/////// 診断法選択
    Private Sub ApplyDiagnosisMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio精密診断.CheckedChanged, Radio一般診断.CheckedChanged

        Dim i As Integer
        Dim j As Integer

        ' These two flags are set on every invocation, including when neither radio is checked and
        ' when the precise branch exits early.
        StructuralCalc.SharedState.HozonCHK = True
        壁仕様接合ToolStripMenuItem.Checked = True
        ' If neither radio is checked, both branches are skipped and only the flags above and
        ' RefreshAll take effect.
        If Me.Radio一般診断.Checked = True Then

            ' Resetting the counter here means the next entry into the precise branch starts from
            ' 0 and runs its full setup.
            StructuralCalc.SharedState.SeimituSinKai = 0

            ' The active mode's radio gets a light cyan background and the other goes back to the
            ' system control colour. The precise branch mirrors this.
            Me.Radio一般診断.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            Me.Radio精密診断.BackColor = Color.FromKnownColor(KnownColor.Control)

            Me.Check偏心充足計算.Enabled = True
            Me.Check偏心充足計算.Checked = True
            ' Fixed height in general mode. The precise branch instead derives the height from
            ' GroupBox24's position and size.
            Panel3.Height = 760

            Call _tabHelper.ChangeTabPageVisible(2, False) '構造評点（一般）
            Call _tabHelper.ChangeTabPageVisible(3, True) '屋根評点（一般）
            Call _tabHelper.ChangeTabPageVisible(5, False) '木造難易度
            Call _tabHelper.ChangeTabPageVisible(7, False) '異形
            Call _tabHelper.ChangeTabPageVisible(8, False) '単位
            Call _tabHelper.ChangeTabPageVisible(10, False) '断面線

            ' The precise branch sets this to 2, and later code in that branch tests it.
            StructuralCalc.SharedState.TaiShindan = 1
            ' Scans all 40 wall rows for the first one with a positive column 6 and a numeric
            ' column 11 above 0. Val gives 0 for non-numeric text, so such rows never match.
            ' Example: if rows 0 to 2 do not match and row 3 has column 6 = 2 and column 11 =
            ' "150", the warning is shown, the CAD columns are cleared, and the scan stops. The
            ' warning therefore appears at most once.
            For i = 0 To 39
                If StructuralCalc.SharedState.KabeYoso(i, 6) > 0 And Val(StructuralCalc.SharedState.KabeYoso(i, 11)) > 0 Then
                    MessageBox.Show(StructuralCalc.Messages.GeneralJointDataWarning(), StructuralCalc.Messages.WarningCaption(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    If StructuralCalc.SharedState.LineCount <> 0 Then
                        ' CadData rows are read from 1 to LineCount, so row 0 is never touched.
                        ' Only rows whose column 0 code is 4 or 201 have columns 20 and 21 zeroed.
                        For j = 1 To StructuralCalc.SharedState.LineCount
                            If StructuralCalc.SharedState.CadData(j, 0) = 4 Or StructuralCalc.SharedState.CadData(j, 0) = 201 Then
                                StructuralCalc.SharedState.CadData(j, 20) = 0
                                StructuralCalc.SharedState.CadData(j, 21) = 0
                            End If
                        Next
                    End If
                    Exit For
                End If
            Next

            ' This must come after the scan above, because the scan reads column 11 before this
            ' loop zeroes it. Reversed, the warning could never fire. The clearing applies to all
            ' 40 rows whether or not the warning appeared.
            For i = 0 To 39
                StructuralCalc.SharedState.KabeYoso(i, 7) = 0 '接合部種別(床)
                StructuralCalc.SharedState.KabeYoso(i, 8) = 0 '釘種類
                StructuralCalc.SharedState.KabeYoso(i, 9) = 0 '釘間隔(外部)
                StructuralCalc.SharedState.KabeYoso(i, 10) = 0 '釘間隔(内部)
                StructuralCalc.SharedState.KabeYoso(i, 11) = 0 '釘間隔(土台)
                StructuralCalc.SharedState.KabeYoso(i, 16) = 0
                StructuralCalc.SharedState.KabeYoso(i, 17) = 0
            Next
            横架材上端高ToolStripMenuItem.Visible = False
            筋かい内法補正ToolStripMenuItem.Visible = False
            面材高補正ToolStripMenuItem.Visible = False

            '精密診断用詳細開口入力
            Me.Group精密開口.Visible = True
            ' Both branches show the opening group with this height and default the selection to
            ' "none". Only the precise branch enables the window and sweep-out choices.
            Me.Group精密Box.Height = 325
            Radio精密開口無.Enabled = True
            Radio精密開口有.Enabled = True

            ' In general mode only the none/present choices stay usable.
            Radio精密開口窓.Enabled = False
            Radio精密開口掃出.Enabled = False

            Radio精密開口無.Checked = True
            Radio精密開口有.Checked = False
            Radio精密開口窓.Checked = False
            Radio精密開口掃出.Checked = False

            Me.Group精密開口.Enabled = True

            '床諸元64
            RadioButton床剛性.Enabled = False
            ' Floor-spec input is enabled in general mode with the first spec preselected. The
            ' precise branch disables the group and clears all three options.
            Me.Group床仕様.Enabled = True
            Radio床仕様１.Checked = True
            Check４ｍ吹抜.Enabled = True
            '接合部仕様変更
            Me.Group接合部仕様.Enabled = True
            Me.Button胴縁仕様.Visible = False

            ' Centres the panel horizontally in the tab control. Example: tab width 1000 and panel
            ' width 600 give (1000 - 600) / 2 = 200. Int truncates odd halves, and a panel wider
            ' than the control gives a negative Left.
            Me.Panel壁仕様設定新.Left = Int((Me.TabControl1.Width - Me.Panel壁仕様設定新.Width) / 2)
            Me.Panel壁仕様設定新.Top = 70
            Me.Panel壁仕様設定新.Height = 221

            ' 表示非表示 一般診断
            Group劣化低減係数.Visible = True
            ' Setting False and then True raises CheckedChanged even when the radio was already
            ' selected, so anything listening to it runs again.
            DeteriorationOver10YearsRadio.Checked = False
            DeteriorationOver10YearsRadio.Checked = True

            Label358.Enabled = False
            Label359.Enabled = False
            Label360.Enabled = False

            Label272.Enabled = False
            Label273.Enabled = False
            Label274.Enabled = False
            Label275.Enabled = False
            Label276.Enabled = False
            Label277.Enabled = False
            Label278.Enabled = False
            Label279.Enabled = False

            Label284.Visible = False
            Label285.Visible = False
            Label286.Visible = False
            ' All 15 cargo labels (three settings by five floors) are blanked and hidden. They are
            ' not refilled when switching to precise mode.
            CargoSetting1Floor1Label.Text = ""
            CargoSetting1Floor2Label.Text = ""
            CargoSetting1Floor3Label.Text = ""
            CargoSetting1Floor4Label.Text = ""
            CargoSetting1Floor5Label.Text = ""
            CargoSetting2Floor1Label.Text = ""
            CargoSetting2Floor2Label.Text = ""
            CargoSetting2Floor3Label.Text = ""
            CargoSetting2Floor4Label.Text = ""
            CargoSetting2Floor5Label.Text = ""
            CargoSetting3Floor1Label.Text = ""
            CargoSetting3Floor2Label.Text = ""
            CargoSetting3Floor3Label.Text = ""
            CargoSetting3Floor4Label.Text = ""
            CargoSetting3Floor5Label.Text = ""
            CargoSetting1Floor1Label.Visible = False
            CargoSetting1Floor2Label.Visible = False
            CargoSetting1Floor3Label.Visible = False
            CargoSetting1Floor4Label.Visible = False
            CargoSetting1Floor5Label.Visible = False
            CargoSetting2Floor1Label.Visible = False
            CargoSetting2Floor2Label.Visible = False
            CargoSetting2Floor3Label.Visible = False
            CargoSetting2Floor4Label.Visible = False
            CargoSetting2Floor5Label.Visible = False
            CargoSetting3Floor1Label.Visible = False
            CargoSetting3Floor2Label.Visible = False
            CargoSetting3Floor3Label.Visible = False
            CargoSetting3Floor4Label.Visible = False
            CargoSetting3Floor5Label.Visible = False

            ' The precise-only inputs are cleared and their group boxes disabled. The precise
            ' branch re-enables the boxes but does not restore the text.
            Text精密荷せん断.Text = ""
            Me.GroupBox41.Enabled = False
            Me.GroupBox43.Enabled = False
            Me.GroupBox44.Enabled = False

            ' The two options disabled below are 基準施行 and 精算重量. If either is selected, the
            ' selection moves to a rough option that stays enabled: option 2 for Kaidate = 2,
            ' option 1 otherwise. This keeps a disabled radio from remaining checked.
            If StructuralCalc.SharedState.Kaidate = 2 Then   '２階建ての場合
                If Radio必耐基準施行.Checked = True Then
                    Me.Radio必耐略算偏心2.Checked = True
                End If
                If Radio必耐精算重量.Checked = True Then
                    Me.Radio必耐略算偏心2.Checked = True
                End If
                Me.Radio必耐略算偏心1.Enabled = False
                Me.Radio必耐略算偏心2.Enabled = True
                Me.Radio必耐基準施行.Enabled = False
                Me.Radio必耐精算重量.Enabled = False
            Else
                If Me.Radio必耐基準施行.Checked = True Then
                    Me.Radio必耐略算偏心1.Checked = True
                End If
                If Me.Radio必耐精算重量.Checked = True Then
                    Me.Radio必耐略算偏心1.Checked = True
                End If
                Me.Radio必耐略算偏心1.Enabled = True
                Me.Radio必耐略算偏心2.Enabled = True
                Me.Radio必耐基準施行.Enabled = False
                Me.Radio必耐精算重量.Enabled = False

            End If

            Me.Group上部構造評点一般.Visible = True
            Me.Group上部構造評点精密.Visible = False
            Me.Panel精密接合部仕様.Visible = False

            ' In general mode indices 2 and 3 take index 1's value, so all three hold the same
            ' joint setting.
            StructuralCalc.SharedState.WWSetugoNo(2) = StructuralCalc.SharedState.WWSetugoNo(1)
            StructuralCalc.SharedState.WWSetugoNo(3) = StructuralCalc.SharedState.WWSetugoNo(1)

            Radio接合一般1.Visible = True
            Radio接合一般21.Visible = True
            Radio接合一般2.Visible = True
            Radio接合一般3.Visible = True
            Radio接合一般4.Visible = True
            ' The general joint radios become visible with the first one preselected. The precise
            ' branch hides and unchecks all five.
            Radio接合一般1.Checked = True

            壁仕様精密窓掃出ToolStripMenuItem.Visible = False
            Me.Text基礎注意事項.Visible = True
            Me.Text地盤基礎サンプル.Visible = True
            Me.Button地盤サンプル保存.Visible = True
            Me.Label187.Visible = True
            Me.Label190.Visible = True
            GroupBox34.Visible = True
            GroupBox21.Visible = True
            GroupBox23.Visible = True

            ' Top 327 leaves room for the foundation groups shown above. The precise branch hides
            ' them and moves this box to 10.
            GroupBox24.Top = 327

            Label制震壁1.Text = StructuralCalc.Messages.DamperWallLabelText()

            Label制震壁2.Visible = False
            Label制震仕2.Text = StructuralCalc.Messages.DamperSpecLabelText()

            Label制震仕3.Visible = False

            劣化表示ToolStripMenuItem.Visible = False
            床剛性範囲下地塗ToolStripMenuItem.Visible = False
            床剛性一覧表ToolStripMenuItem.Visible = False
            床剛性全削除ToolStripMenuItem.Visible = False
            火打全削除ToolStripMenuItem.Visible = False

        ElseIf Me.Radio精密診断.Checked = True Then

            ' This runs before the counter check, so it applies on every precise invocation,
            ' including the one that exits early. Checking the option forces 精算重量 and locks out
            ' 基準施行.
            If Check非木造割増1.Checked Then
                Radio必耐精算重量.Checked = True
                Radio必耐基準施行.Enabled = False
            Else
                Radio必耐基準施行.Enabled = True
            End If

            ' Full precise setup runs only when the counter goes from 0 to 1. If the handler runs
            ' again while precise is still checked, the counter reaches 2, is reset to 0, and the
            ' handler exits before RefreshAll. The following invocation then runs the full setup
            ' again.
            StructuralCalc.SharedState.SeimituSinKai = StructuralCalc.SharedState.SeimituSinKai + 1
            If StructuralCalc.SharedState.SeimituSinKai > 1 Then
                StructuralCalc.SharedState.SeimituSinKai = 0
                Exit Sub
            End If

            Me.Radio一般診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.Radio精密診断.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            ' Both rough options are disabled just below, so any selection on them is moved to
            ' 基準施行 first.
            If Radio必耐略算偏心1.Checked = True Then
                Radio必耐基準施行.Checked = True
            End If
            If Radio必耐略算偏心2.Checked = True Then
                Radio必耐基準施行.Checked = True
            End If
            Me.Radio必耐略算偏心1.Enabled = False
            Me.Radio必耐略算偏心2.Enabled = False
            Me.Radio必耐基準施行.Enabled = True
            Me.Radio必耐精算重量.Enabled = True

            Call _tabHelper.ChangeTabPageVisible(2, False) '構造評点（一般）
            Call _tabHelper.ChangeTabPageVisible(3, False) '屋根評点（一般）
            Call _tabHelper.ChangeTabPageVisible(5, True) '木造難易度
            ' Tabs 7 and 8 are shown only when TairyokuKeisan equals 11.
            If StructuralCalc.SharedState.TairyokuKeisan = 11 Then
                Call _tabHelper.ChangeTabPageVisible(7, True) '異形
                Call _tabHelper.ChangeTabPageVisible(8, True) '単位
            Else
                Call _tabHelper.ChangeTabPageVisible(7, False) '異形
                Call _tabHelper.ChangeTabPageVisible(8, False) '単位
            End If
            Call _tabHelper.ChangeTabPageVisible(10, True) '断面線

            ' Later in this branch, the degradation menu item depends on this value.
            StructuralCalc.SharedState.TaiShindan = 2 'カウント2

            '荷重（建設物）
            If StructuralCalc.SharedState.YaneSyurui = 0 Then
                Label建物仕様.Text = StructuralCalc.Messages.LightRoofText()
            ElseIf StructuralCalc.SharedState.YaneSyurui = 1 Then
                Label建物仕様.Text = StructuralCalc.Messages.HeavyRoofText()
            ElseIf StructuralCalc.SharedState.YaneSyurui = 2 Then
                Label建物仕様.Text = StructuralCalc.Messages.VeryHeavyRoofText()
            End If

            ' A non-numeric or non-positive entry 6 clears the load label instead of describing a
            ' roof type.
            If Val(StructuralCalc.SharedState.Sekoreikaju(6)) > 0 Then
                If StructuralCalc.SharedState.YaneSyuruiKaju = 0 Then
                    Label建物荷重.Text = StructuralCalc.Messages.LightRoofText()
                ElseIf StructuralCalc.SharedState.YaneSyuruiKaju = 1 Then
                    Label建物荷重.Text = StructuralCalc.Messages.HeavyRoofText()
                ElseIf StructuralCalc.SharedState.YaneSyuruiKaju = 2 Then
                    Label建物荷重.Text = StructuralCalc.Messages.VeryHeavyRoofText()
                End If
            Else
                Label建物荷重.Text = ""
            End If

            横架材上端高ToolStripMenuItem.Visible = True
            筋かい内法補正ToolStripMenuItem.Visible = True
            面材高補正ToolStripMenuItem.Visible = True

            Me.Group精密開口.Visible = True
            Me.Group精密Box.Height = 325
            Radio精密開口無.Enabled = True
            Radio精密開口有.Enabled = True

            Radio精密開口窓.Enabled = True
            Radio精密開口掃出.Enabled = True

            Radio精密開口無.Checked = True
            Radio精密開口有.Checked = False
            Radio精密開口窓.Checked = False
            Radio精密開口掃出.Checked = False

            Me.Group精密開口.Enabled = True

            '床諸元64
            Me.Group床仕様.Enabled = False
            Radio床仕様１.Checked = False
            Radio床仕様２.Checked = False
            Radio床仕様３.Checked = False
            Radio床仕様１.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様２.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様３.BackColor = Color.FromKnownColor(KnownColor.Control)

            Check４ｍ吹抜.Enabled = False
            Check４ｍ吹抜.Checked = False
            StructuralCalc.SharedState.WYukaSiyoHukinuke = False '4ｍ以上吹抜け
            RadioButton床剛性.Enabled = True

            '接合部仕様変更
            Panel壁仕様設定新.Left = Int((Me.TabControl1.Width - Me.Panel壁仕様設定新.Width) / 2)
            Panel壁仕様設定新.Top = 70
            Panel壁仕様設定新.Height = 221

            Me.Button胴縁仕様.Visible = True

            Me.GroupBox41.Enabled = True
            Me.GroupBox43.Enabled = True
            Me.GroupBox44.Enabled = True

            Label358.Enabled = True
            Label359.Enabled = True
            Label360.Enabled = True

            Label272.Enabled = True
            Label273.Enabled = True
            Label274.Enabled = True
            Label275.Enabled = True
            Label276.Enabled = True
            Label277.Enabled = True
            Label278.Enabled = True
            Label279.Enabled = True


            Label284.Visible = True
            Label285.Visible = True
            Label286.Visible = True


            ' This is the inverse of the general-mode test: a row with a positive column 6 but
            ' column 11 equal to 0 triggers a single warning. Unlike the general branch, no data
            ' is changed.
            For i = 0 To 39
                If StructuralCalc.SharedState.KabeYoso(i, 6) > 0 And Val(StructuralCalc.SharedState.KabeYoso(i, 11)) = 0 Then
                    MessageBox.Show(StructuralCalc.Messages.PrecisionJointDataWarning(), StructuralCalc.Messages.WarningCaption(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit For
                End If
            Next

            Me.Group上部構造評点一般.Visible = False
            Me.Group上部構造評点精密.Visible = True

            Me.Text基礎注意事項.Visible = False
            Me.Text地盤基礎サンプル.Visible = False
            Me.Button地盤サンプル保存.Visible = False
            Me.Label187.Visible = False
            Me.Label190.Visible = False
            GroupBox34.Visible = False
            GroupBox21.Visible = False
            GroupBox23.Visible = False

            ' Panel3's height follows the moved box: top 10 + box height + 10 margin. Example: a
            ' box height of 300 gives 320.
            GroupBox24.Top = 10
            Me.Panel3.Height = Me.GroupBox24.Top + Me.GroupBox24.Height + 10

            Label制震壁1.Text = StructuralCalc.Messages.DamperWallLabelText()

            Label制震壁2.Visible = True
            Label制震仕2.Text = StructuralCalc.Messages.DamperSpecLabelText()

            Label制震仕3.Visible = True


            ' The story radios decide which floors' joint options are usable. One-storey enables
            ' only 1F, two-storey enables 1F and 2F, and three-storey enables all three. Each
            ' enabled floor defaults to its first option. If no story radio is checked, none of
            ' these controls change.
            If Radio平家建.Checked = True Then
                JointPrecision2FLabel.Enabled = False
                JointPrecision3FLabel.Enabled = False

                JointPrecision1FRadio1.Checked = True
                JointPrecision1FRadio1.Enabled = True
                JointPrecision1FRadio2.Enabled = True
                JointPrecision1FloorRadio21.Enabled = True
                JointPrecision1FRadio3.Enabled = True
                JointPrecision1FRadio4.Enabled = True

                ' For floors that do not exist, options are unchecked, uncoloured and disabled, so
                ' no stale selection is left for them.
                JointPrecision2FRadio1.Checked = False
                JointPrecision2FRadio2.Checked = False
                JointPrecision2FloorRadio21.Checked = False
                JointPrecision2FRadio3.Checked = False
                JointPrecision2FRadio4.Checked = False

                JointPrecision2FRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision2FRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision2FloorRadio21.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision2FRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision2FRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)

                JointPrecision2FRadio1.Enabled = False
                JointPrecision2FRadio2.Enabled = False
                JointPrecision2FloorRadio21.Enabled = False
                JointPrecision2FRadio3.Enabled = False
                JointPrecision2FRadio4.Enabled = False

                Radio接合精密３階1.Checked = False
                Radio接合精密３階2.Checked = False
                JointPrecision3FloorRadio21.Checked = False
                Radio接合精密３階3.Checked = False
                Radio接合精密３階4.Checked = False

                Radio接合精密３階1.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階2.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階3.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階4.BackColor = Color.FromKnownColor(KnownColor.Control)

                Radio接合精密３階1.Enabled = False
                Radio接合精密３階2.Enabled = False
                JointPrecision3FloorRadio21.Enabled = False
                Radio接合精密３階3.Enabled = False
                Radio接合精密３階4.Enabled = False

            ElseIf Radio２階建.Checked = True Then

                JointPrecision2FLabel.Enabled = True
                JointPrecision3FLabel.Enabled = False

                JointPrecision1FRadio1.Checked = True
                JointPrecision1FRadio1.Enabled = True
                JointPrecision1FRadio2.Enabled = True
                JointPrecision1FloorRadio21.Enabled = True
                JointPrecision1FRadio3.Enabled = True
                JointPrecision1FRadio4.Enabled = True

                JointPrecision2FRadio1.Checked = True
                JointPrecision2FRadio1.Enabled = True
                JointPrecision2FRadio2.Enabled = True
                JointPrecision2FloorRadio21.Enabled = True
                JointPrecision2FRadio3.Enabled = True
                JointPrecision2FRadio4.Enabled = True

                Radio接合精密３階1.Checked = False
                Radio接合精密３階2.Checked = False
                JointPrecision3FloorRadio21.Checked = False
                Radio接合精密３階3.Checked = False
                Radio接合精密３階4.Checked = False

                Radio接合精密３階1.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階2.BackColor = Color.FromKnownColor(KnownColor.Control)
                JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階3.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio接合精密３階4.BackColor = Color.FromKnownColor(KnownColor.Control)

                Radio接合精密３階1.Enabled = False
                Radio接合精密３階2.Enabled = False
                JointPrecision3FloorRadio21.Enabled = False
                Radio接合精密３階3.Enabled = False
                Radio接合精密３階4.Enabled = False

            ElseIf Radio３階建.Checked = True Then
                JointPrecision2FLabel.Enabled = True
                JointPrecision3FLabel.Enabled = True

                JointPrecision1FRadio1.Checked = True
                JointPrecision1FRadio1.Enabled = True
                JointPrecision1FRadio2.Enabled = True
                JointPrecision1FloorRadio21.Enabled = True
                JointPrecision1FRadio3.Enabled = True
                JointPrecision1FRadio4.Enabled = True

                JointPrecision2FRadio1.Checked = True
                JointPrecision2FRadio1.Enabled = True
                JointPrecision2FRadio2.Enabled = True
                JointPrecision2FloorRadio21.Enabled = True
                JointPrecision2FRadio3.Enabled = True
                JointPrecision2FRadio4.Enabled = True

                Radio接合精密３階1.Checked = True
                Radio接合精密３階1.Enabled = True
                Radio接合精密３階2.Enabled = True
                JointPrecision3FloorRadio21.Enabled = True
                Radio接合精密３階3.Enabled = True
                Radio接合精密３階4.Enabled = True

            End If

            壁仕様精密窓掃出ToolStripMenuItem.Visible = True

            ' The general joint radios are hidden, unchecked and uncoloured, leaving only the
            ' per-floor precise panel shown below.
            Radio接合一般1.Visible = False
            Radio接合一般21.Visible = False
            Radio接合一般2.Visible = False
            Radio接合一般3.Visible = False
            Radio接合一般4.Visible = False
            Radio接合一般1.Checked = False
            Radio接合一般21.Checked = False
            Radio接合一般2.Checked = False
            Radio接合一般3.Checked = False
            Radio接合一般4.Checked = False

            Radio接合一般1.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio接合一般21.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio接合一般2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio接合一般3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio接合一般4.BackColor = Color.FromKnownColor(KnownColor.Control)

            Panel精密接合部仕様.Visible = True

            ' TaiShindan was set to 2 earlier in this branch, so the menu item is shown on this
            ' path.
            If StructuralCalc.SharedState.TaiShindan = 2 Then
                劣化表示ToolStripMenuItem.Visible = True '劣化表示
            End If

            床剛性範囲下地塗ToolStripMenuItem.Visible = True
            RadioButton多角入力.Enabled = True
            床剛性一覧表ToolStripMenuItem.Visible = True
            床剛性全削除ToolStripMenuItem.Visible = True
            火打全削除ToolStripMenuItem.Visible = True

        End If

        ' This runs after either full branch and when neither radio is checked, but not after the
        ' precise branch's early exit.
        Call RefreshAll()

    End Sub

End Class
End Namespace
