' Event handlers for the attribute-edit form's option groups, plus two routines that rewrite rows
' of SharedState.CadData in place. Each handler reads the sending radio button's Tag. It stores
' that value in shared state (Kijunten, SutiNyurokuData, FloorAttribute) or in the form field
' _itemFour, then repaints the group: every button goes back to the Control colour and the one
' matching the Tag is tinted light cyan (192, 255, 255). OnDirectionChanged and
' OnReferenceLineChanged work as a pair. The direction handler records the direction in
' SutiNyurokuData(0), shows only the reference buttons that fit it and checks one; that check can
' raise the reference handler, which files the Tag under slot 1 for X or slot 2 for Y. sender.Tag
' is read late-bound on an Object, which compiles only with Option Strict Off.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------
    ' 概要︰引合部材線の種別を変更する（当該伏せ図のみ）(2014/1/13)
    ' 機能︰
    ' 返値︰なし
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub ReclassifyCadLines()
        ' Walks rows 1 to LineCount of CadData and rewrites column 7 only where it holds 5,
        ' choosing the new value from column 0: 6 gives 26 and 400 gives 18, and every other row
        ' is left as is. Row 0 is never visited. Because neither 26 nor 18 equals 5, a second call
        ' changes nothing.
        Dim i As Integer
        ' The column indexes and codes are local constants, and columns 0 and 7 are the same ones
        ' ResetSpecialLines uses under other names, so a change to the table layout must be made
        ' in both routines.
        Const kabe_hikiai As Integer = 5
        Const kabe_tategu_n As Integer = 6
        Const kabe_tategu_y As Integer = 400
        Const data_kabe_s As Integer = 7
        Const data_kabe_h As Integer = 0
        Const data_kabe_s_manecap As Integer = 26
        Const data_kabe_s_kabe As Integer = 18
        ' The To limit is evaluated once on entry, so LineCount is read a single time and the loop
        ' always covers the rows present at the start.
        For i = 1 To SharedState.LineCount
            ' Example: a row with column 0 = 6 and column 7 = 5 leaves with column 7 = 26; one
            ' with column 0 = 400 and column 7 = 5 gets 18; one with column 0 = 6 and column 7 = 4
            ' is untouched.
            If (SharedState.CadData(i, data_kabe_s) = kabe_hikiai) And (SharedState.CadData(i, data_kabe_h) = kabe_tategu_n) Then
                ' 眞金物に変更
                SharedState.CadData(i, data_kabe_s) = data_kabe_s_manecap
            ElseIf (SharedState.CadData(i, data_kabe_s) = kabe_hikiai) And (SharedState.CadData(i, data_kabe_h) = kabe_tategu_y) Then
                ' 壁に変更
                SharedState.CadData(i, data_kabe_s) = data_kabe_s_kabe
            End If
        Next i
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰SubType=7の品名データを「よこつなぎ」に変更する。2014/01/26
    ' 返値︰
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub ResetSpecialLines()
        ' For every row 1 to LineCount whose column 0 is 7, forces column 7 to 31 and column 10 to
        ' 0, whatever they held; other rows are untouched. ReclassifyCadLines only changes rows
        ' whose column 0 is 6 or 400, so the two routines never touch the same row and may run in
        ' either order.
        Dim i As Integer
        Const data_syurui As Integer = 0
        Const data_syunei As Integer = 7
        Const data_henteikyori As Integer = 10
        Const syunei_yokotunagi As Integer = 31
        Const syurui_longshape As Integer = 7
        For i = 1 To SharedState.LineCount
            If (SharedState.CadData(i, data_syurui) = syurui_longshape) Then
                ' Example: a row with column 0 = 7, column 7 = 12 and column 10 = 350 becomes
                ' column 7 = 31 and column 10 = 0; running again leaves it the same.
                SharedState.CadData(i, data_syunei) = syunei_yokotunagi
                SharedState.CadData(i, data_henteikyori) = 0
            End If
        Next i
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰基準点種別
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub OnReferenceLineChanged(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles _
                                                RadioBaseCm.CheckedChanged, _
                                                RadioBaseCu.CheckedChanged, _
                                                RadioBaseCd.CheckedChanged, _
                                                RadioBaseRu.CheckedChanged, _
                                                RadioBaseRm.CheckedChanged, _
                                                RadioBaseRd.CheckedChanged, _
                                                RadioBaseLu.CheckedChanged, _
                                                RadioBaseLm.CheckedChanged, _
                                                RadioBaseLd.CheckedChanged
        ' Kijunten always takes the Tag, even in stair view. No sender.Checked test is made, so
        ' the button being cleared raises this handler too and its Tag is written as well; the
        ' stored value is that of whichever call runs last.
        SharedState.Kijunten = sender.Tag
        ' Outside stair view the Tag is also filed per measuring direction, slot 1 while X is
        ' selected and slot 2 while Y is. OnDirectionChanged reads these slots back in stair view
        ' to re-check the saved button. The overlay is redrawn only on this path.
        If SharedState.WorkStyle <> TypeWorkStyle.StairView Then

            ' X and Y are tested separately; if neither direction button is checked, no slot is
            ' written but RefreshOverlay still runs.
            If RadioButtonXDirection.Checked = True Then
                SharedState.SutiNyurokuData(1) = sender.Tag
            End If
            If RadioButtonYDirection.Checked = True Then
                SharedState.SutiNyurokuData(2) = sender.Tag
            End If
            Call RefreshOverlay()
        End If

        'radio button LU LC LD RU RC RD clear
        RadioBaseLu.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseLm.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseLd.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseCu.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseCm.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseCd.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseRu.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseRm.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioBaseRd.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

        ' Cm is greyed when WorkSentakuSyile is 1, or when it is 0 and _flagTwo is set. The cyan
        ' tint below is applied afterwards, so if Cm itself is the sender it ends cyan, not grey.
        If (SharedState.WorkSentakuSyile = 0 And _flagTwo = True) Or (SharedState.WorkSentakuSyile = 1) Then
            RadioBaseCm.BackColor = System.Drawing.Color.DarkGray
        End If

        ' The nine tests are independent Ifs. A Tag that matches none of them leaves every button
        ' in the Control colour, apart from Cm's possible grey.
        If sender.tag = TypeKijunten.LeftUpper Then  '8
            RadioBaseLu.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.LeftCenter Then '3
            RadioBaseLm.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.LeftDown Then '7
            RadioBaseLd.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.CenterUpper Then  '1
            RadioBaseCu.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.CenterCenter Then '0
            RadioBaseCm.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.CenterDown Then  '2
            RadioBaseCd.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.RightUpper Then  '5
            RadioBaseRu.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.RightCenter Then  '4
            RadioBaseRm.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.tag = TypeKijunten.RightDown Then   '6
            RadioBaseRd.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰測定方向
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub OnDirectionChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles RadioButtonXDirection.CheckedChanged, _
                                                RadioButtonYDirection.CheckedChanged

        ' Both direction buttons are reset to Standard first so that only the one chosen below is
        ' left in Popup style.
        RadioButtonXDirection.FlatStyle = System.Windows.Forms.FlatStyle.Standard  'スタンダード
        RadioButtonYDirection.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        ' Slot 0 records the measuring direction. The branch is chosen from sender.tag, not from
        ' which button is checked, so when the selection moves, the button being cleared also runs
        ' this handler with its own layout.
        SharedState.SutiNyurokuData(0) = sender.tag
        If sender.tag = TypeFormView.FormHohoX Then  '0 Ｘ方向
            ' X direction shows only the left-centre and right-centre reference buttons.
            ' Centre-middle is not touched here and keeps whatever visibility it had.
            RadioBaseLu.Visible = False
            RadioBaseLm.Visible = True '左
            RadioBaseLd.Visible = False
            RadioBaseCu.Visible = False
            RadioBaseCd.Visible = False
            RadioBaseRu.Visible = False
            RadioBaseRm.Visible = True '右
            RadioBaseRd.Visible = False
            ' In stair view with WorkSentakuSyile 1, the left or right choice saved in slot 1 is
            ' re-checked instead of resetting to centre, and slot 4 is zeroed. If slot 1 holds
            ' neither value, no button is checked by this code.
            If SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = TypeWorkStyle.StairView Then
                If SharedState.SutiNyurokuData(1) = TypeKijunten.LeftCenter Then  '左
                    RadioBaseLm.Checked = True '左
                End If

                If SharedState.SutiNyurokuData(1) = TypeKijunten.RightCenter Then          '右
                    RadioBaseRm.Checked = True  '右
                End If
                SharedState.SutiNyurokuData(4) = 0
            Else
                ' Otherwise centre-middle is checked, which raises OnReferenceLineChanged only if
                ' it was not already checked.
                RadioBaseCm.Checked = True  '中
            End If

            ' Only X-direction input stays live: the X length and X change boxes plus Button1 and
            ' Button4. Y and diagonal inputs are disabled and their change texts cleared.
            TextXDirectionLength.Enabled = True
            TextYDirectionLength.Enabled = False
            Text斜め軸長.Enabled = False
            Button7.Enabled = False
            Label4.Enabled = False
            TextXDirectionChange.Enabled = True
            TextYDirectionChange.Enabled = False
            TextYDirectionChange.Text = ""
            Text斜め軸増減.Enabled = False
            Text斜め軸増減.Text = ""
            Button1.Enabled = True
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = True
            Button5.Enabled = False
            Button6.Enabled = False
            RadioButtonXDirection.FlatStyle = System.Windows.Forms.FlatStyle.Popup   ' ﾎﾟｯﾌﾟ
        ElseIf sender.tag = TypeFormView.FormHohoY Then     ' 1 Ｙ方向
            ' Y direction mirrors the X branch. Only centre-upper and centre-down are shown, slot
            ' 2 restores the saved choice in stair view, and slot 3 is zeroed there.
            RadioBaseLu.Visible = False
            RadioBaseLm.Visible = False
            RadioBaseLd.Visible = False
            RadioBaseCu.Visible = True '上
            RadioBaseCd.Visible = True '下
            RadioBaseRu.Visible = False
            RadioBaseRm.Visible = False
            RadioBaseRd.Visible = False
            If SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = TypeWorkStyle.StairView Then
                If SharedState.SutiNyurokuData(2) = TypeKijunten.CenterUpper Then 'upper
                    RadioBaseCu.Checked = True  '上
                End If

                If SharedState.SutiNyurokuData(2) = TypeKijunten.CenterDown Then          'down
                    RadioBaseCd.Checked = True  '下
                End If
                SharedState.SutiNyurokuData(3) = 0
            Else
                RadioBaseCm.Checked = True  '中
            End If

            ' Only Y-direction input stays live, with Button2 and Button5; the X and diagonal
            ' change texts are cleared.
            TextXDirectionLength.Enabled = False
            TextYDirectionLength.Enabled = True
            Text斜め軸長.Enabled = False
            Button7.Enabled = False
            Label4.Enabled = False
            TextXDirectionChange.Enabled = False
            TextXDirectionChange.Text = ""
            TextYDirectionChange.Enabled = True
            Text斜め軸増減.Enabled = False
            Text斜め軸増減.Text = ""
            Button1.Enabled = False
            Button2.Enabled = True
            Button3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = True
            Button6.Enabled = False
            RadioButtonYDirection.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        End If

        '「伏勾配作図 Form2」では
        '    基準点、測定方向の条件に関係なく
        '      表示文字列は ＣＭ（中）と長さ共に値は表示されません。
        '「伏勾配作図 Form2以外」では
        '    個々の基準点、測定方向の条件の中で
        '      表示文字列は ＣＭ（中）と長さ共に値は表示されません。
        If SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = TypeWorkStyle.StairView Then
            ' Leaving here keeps the three length boxes' text in stair view; on every other path
            ' they are emptied below, including a tag that matches neither direction.
            Exit Sub
        End If
        TextXDirectionLength.Text = ""
        TextYDirectionLength.Text = ""
        Text斜め軸長.Text = ""
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰筋かい変更の有無
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub OnBraceSelectionChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles Radio筋かい変更有.CheckedChanged, _
                                                Radio筋かい変更無.CheckedChanged
        ' Colouring depends only on the sender's Tag: 0 highlights Radio筋かい変更無, any other value
        ' highlights Radio筋かい変更有. Nothing is stored; only the two colours change.
        If sender.Tag = 0 Then
            Radio筋かい変更無.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
            Radio筋かい変更有.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Else
            Radio筋かい変更無.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio筋かい変更有.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰面材挿入
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub OnWallMaterialChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles _
                                        Radio面材1.CheckedChanged, _
                                        Radio面材2.CheckedChanged, _
                                        Radio面材3.CheckedChanged, _
                                        Radio面材4.CheckedChanged, _
                                        Radio面材5.CheckedChanged, _
                                        Radio面材6.CheckedChanged, _
                                        Radio面材7.CheckedChanged, _
                                        Radio面材8.CheckedChanged, _
                                        Radio面材9.CheckedChanged, _
                                        Radio面材10.CheckedChanged, _
                                        Radio面材11.CheckedChanged, _
                                        Radio面材12.CheckedChanged, _
                                        Radio面材13.CheckedChanged, _
                                        Radio面材14.CheckedChanged, _
                                        Radio面材15.CheckedChanged, _
                                        Radio面材16.CheckedChanged, _
                                        Radio面材17.CheckedChanged, _
                                        Radio面材18.CheckedChanged, _
                                        Radio面材0.CheckedChanged, _
                                        Radio面材31.CheckedChanged, _
                                        Radio面材32.CheckedChanged, _
                                        Radio面材33.CheckedChanged, _
                                        Radio面材34.CheckedChanged, _
                                        Radio面材35.CheckedChanged
        ' All 24 material buttons are reset before the Select tints one. Exactly one stays
        ' highlighted for a Tag from 0 to 23, and none for any other Tag.
        Radio面材1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材4.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材5.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材6.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材7.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材8.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材9.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材10.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材11.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材12.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材13.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材14.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材15.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材16.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材17.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材18.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材0.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材31.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材32.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材33.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材34.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio面材35.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        ' Tags 0 to 17 map to Radio面材1 to Radio面材18 (Tag + 1), Tag 18 maps to Radio面材0 with value
        ' 0, and Tags 19 to 23 map to Radio面材31 to Radio面材35. Each case also sets _itemFour; for
        ' example, Tag 3 tints Radio面材4 and sets 1.4. A Tag outside 0 to 23 leaves _itemFour at
        ' its previous value.
        Select Case sender.tag
            Case 0
                Radio面材1.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 2
            Case 1
                Radio面材2.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 1.6
            Case 2
                Radio面材3.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 1
            Case 3
                Radio面材4.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 1.4
            Case 4
                Radio面材5.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 1.12
            Case 5
                Radio面材6.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.7
            Case 6
                Radio面材7.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 3
            Case 7
                Radio面材8.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 1.2
            Case 8
                Radio面材9.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.5
            Case 9
                Radio面材10.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.39
            Case 10
                Radio面材11.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.3
            Case 11
                Radio面材12.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.26
            Case 12
                Radio面材13.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.24
            Case 13
                Radio面材14.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.7
            Case 14
                Radio面材15.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.5
            Case 15
                Radio面材16.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.28
            Case 16
                Radio面材17.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.2
            Case 17
                Radio面材18.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0.1
            Case 18
                Radio面材0.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = 0
            Case 19
                Radio面材31.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                ' Tags 19 to 23 take _itemFour from column 1 of TokuYukaSiyo rows 0 to 4, read at
                ' the moment of selection. A later change to that table is not picked up until a
                ' button is selected again.
                _itemFour = SharedState.TokuYukaSiyo(0, 1)
            Case 20
                Radio面材32.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = SharedState.TokuYukaSiyo(1, 1)
            Case 21
                Radio面材33.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = SharedState.TokuYukaSiyo(2, 1)
            Case 22
                Radio面材34.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = SharedState.TokuYukaSiyo(3, 1)
            Case 23
                Radio面材35.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
                _itemFour = SharedState.TokuYukaSiyo(4, 1)
        End Select
    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰重心による面積の割合を考慮
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub OnFloorAttributeChanged(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Radio面積重心考慮無.CheckedChanged, _
                                                                          Radio面積考慮有重心考慮無.CheckedChanged, _
                                                                          Radio面積重心考慮有.CheckedChanged

        ' Both the button losing its check and the one gaining it raise this handler, so
        ' FloorAttribute is written twice per change, each time with that sender's Tag.
        SharedState.FloorAttribute = sender.Tag

    End Sub

    '-----------------------------------------------------------------------------------
    ' 機能︰勾配の方向
    ' 返値︰なし
    ' 機能︰
    ' 備考︰
    '-----------------------------------------------------------------------------------
    Private Sub HighlightSelectedRadio(ByVal sender As System.Object, ByVal e As EventArgs) Handles _
                RadioButton13.CheckedChanged, _
                RadioButton12.CheckedChanged, _
                RadioButton11.CheckedChanged, _
                RadioButton10.CheckedChanged, _
                RadioButton9.CheckedChanged
        ' Only colours change here; the chosen slope direction is not stored by this handler.
        RadioButton9.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioButton10.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioButton11.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioButton12.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        RadioButton13.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

        ' Each TypeDroopDirection value maps to one button: Left to RadioButton9, Right to 10, Up
        ' to 11, Down to 12 and Central to 13. A Tag matching none leaves all five in the Control
        ' colour.
        If sender.Tag = TypeDroopDirection.Left Then      '左
            RadioButton9.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.Tag = TypeDroopDirection.Right Then    '右
            RadioButton10.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.Tag = TypeDroopDirection.Up Then          '上
            RadioButton11.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.Tag = TypeDroopDirection.Down Then         '下
            RadioButton12.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
        If sender.Tag = TypeDroopDirection.Central Then          '中央
            RadioButton13.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        End If
    End Sub

End Class
End Namespace
