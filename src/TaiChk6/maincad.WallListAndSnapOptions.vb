' Fills ListBox7 with a text summary of the wall element picked by SharedState.WorkStyle, and
' handles three radio-button groups on the form: point style, grid division count and floor. Each
' handler first puts every button of its group back to FlatStyle.Standard, then marks the checked
' sender with FlatStyle.Popup, so the pressed look follows the selection. The point-style and
' split handlers write ToolStripStatusLabel4 and the shared fields PointStyle and _gridDivisions,
' then redraw and return focus to a drawing board. The floor handlers keep _flipped and
' _currentStage in step across the CheckedChanged and Click events of the same buttons.
Imports StructuralCalc
Imports StructuralCalc.Messages
Imports StructuralCalc.SharedState
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Division count chosen in the split group; only OnGridSplitChecked sets it here, to 2, 3, 4
    ''' or 6, and it stays 0 until one of those buttons raises CheckedChanged.
    ''' </summary>
    Private _gridDivisions As Integer

#Region "壁要素"
    '********************************************************************************
    '機能              :壁の要素
    '********************************************************************************
    Private Sub FillResultList()
        Dim kyuuf As Integer
        Dim TP_WORKSTYLE_Value As String = ""
        Dim StrCHK As String = ""
        ' Val turns WorkStyle into a number; text with no leading digits gives 0, which matches
        ' none of the ranges below, so the list is only cleared.
        kyuuf = Val(SharedState.WorkStyle)
        ListBox7.Items.Clear()

        ' Element properties are listed when TaiShindan is 2, or when it is 1 with Radio精密開口無
        ' checked; with TaiShindan 1 and Radio精密開口有 checked only an opening-type line is shown,
        ' and otherwise the list stays empty.
        If (SharedState.TaiShindan = 1 And Radio精密開口無.Checked = True) Or _
            SharedState.TaiShindan = 2 Then
            ' The three ranges map onto consecutive rows of KabeYoso: 8–17 to rows 0–9, 38–47 to
            ' rows 10–19 and 49–68 to rows 20–39; for example kyuuf 50 gives row 50 − 29 = 21.
            If kyuuf >= 8 And kyuuf <= 17 Then
                TP_WORKSTYLE_Value = SharedState.KabeYoso(kyuuf - 8, 6)
                ' An empty column 6 leaves the first line as the bare kxr() label, and columns 11
                ' and 16 are then not shown even if filled.
                If TP_WORKSTYLE_Value = "" Then
                    StrCHK = kxr()

                Else
                    ' Column 6 is formatted with the pattern from ieo(); column 11 is appended
                    ' only when TaiShindan is 2 and column 16 only when KanaKeisanCHK is 1, all on
                    ' this one line.
                    StrCHK = kxr() & Format(Val(TP_WORKSTYLE_Value), ieo())
                    If SharedState.TaiShindan = 2 Then
                        StrCHK = StrCHK & kxs() & Val(SharedState.KabeYoso(kyuuf - 8, 11))
                    End If
                    If SharedState.KanaKeisanCHK = 1 Then
                        StrCHK = StrCHK & ovn() & Format(Val(SharedState.KabeYoso(kyuuf - 8, 16)), ieo())
                    End If
                End If
                ListBox7.Items.Add(StrCHK)
                ' Columns 0, 1 and 2 each get their own line; an empty cell still adds the label
                ' alone, so this branch always adds four lines.
                If SharedState.KabeYoso(kyuuf - 8, 0) = "" Then
                    ListBox7.Items.Add(kxt())
                Else
                    ListBox7.Items.Add(kxt() & SharedState.KabeYoso(kyuuf - 8, 0))
                End If
                If SharedState.KabeYoso(kyuuf - 8, 1) = "" Then
                    ListBox7.Items.Add(kxu())
                Else
                    ListBox7.Items.Add(kxu() & SharedState.KabeYoso(kyuuf - 8, 1))
                End If
                If SharedState.KabeYoso(kyuuf - 8, 2) = "" Then
                    ListBox7.Items.Add(kxv())
                Else
                    ListBox7.Items.Add(kxv() & SharedState.KabeYoso(kyuuf - 8, 2))
                End If
            ElseIf kyuuf >= 38 And kyuuf <= 47 Then
                ' Same layout as the branch above, reading KabeYoso rows 10–19 through kyuuf − 28.
                TP_WORKSTYLE_Value = SharedState.KabeYoso(kyuuf - 28, 6)
                If TP_WORKSTYLE_Value = "" Then
                    StrCHK = kxr()
                Else
                    StrCHK = kxr() & Format(Val(TP_WORKSTYLE_Value), ieo())
                    If SharedState.TaiShindan = 2 Then
                        StrCHK = StrCHK & kxs() & Val(SharedState.KabeYoso(kyuuf - 28, 11))
                    End If
                    If SharedState.KanaKeisanCHK = 1 Then
                        StrCHK = StrCHK & ovn() & Format(Val(SharedState.KabeYoso(kyuuf - 28, 16)), ieo())
                    End If
                End If
                ListBox7.Items.Add(StrCHK)
                If SharedState.KabeYoso(kyuuf - 28, 0) = "" Then
                    ListBox7.Items.Add(kxt())
                Else
                    ListBox7.Items.Add(kxt() & SharedState.KabeYoso(kyuuf - 28, 0))
                End If
                If SharedState.KabeYoso(kyuuf - 28, 1) = "" Then
                    ListBox7.Items.Add(kxu())
                Else
                    ListBox7.Items.Add(kxu() & SharedState.KabeYoso(kyuuf - 28, 1))
                End If
                If SharedState.KabeYoso(kyuuf - 28, 2) = "" Then
                    ListBox7.Items.Add(kxv())
                Else
                    ListBox7.Items.Add(kxv() & SharedState.KabeYoso(kyuuf - 28, 2))
                End If
            ElseIf kyuuf >= 49 And kyuuf <= 68 Then
                ' Same layout again for rows 20–39 through kyuuf − 29.
                TP_WORKSTYLE_Value = SharedState.KabeYoso(kyuuf - 29, 6)
                If TP_WORKSTYLE_Value = "" Then
                    StrCHK = kxr()
                Else
                    StrCHK = kxr() & Format(Val(TP_WORKSTYLE_Value), ieo())
                    If SharedState.TaiShindan = 2 Then
                        StrCHK = StrCHK & kxs() & Val(SharedState.KabeYoso(kyuuf - 29, 11))
                    End If
                    If SharedState.KanaKeisanCHK = 1 Then
                        StrCHK = StrCHK & ovn() & Format(Val(SharedState.KabeYoso(kyuuf - 29, 16)), ieo())
                    End If
                End If
                ListBox7.Items.Add(StrCHK)

                If SharedState.KabeYoso(kyuuf - 29, 0) = "" Then
                    ListBox7.Items.Add(kxt())
                Else
                    ListBox7.Items.Add(kxt() & SharedState.KabeYoso(kyuuf - 29, 0))
                End If
                If SharedState.KabeYoso(kyuuf - 29, 1) = "" Then
                    ListBox7.Items.Add(kxu())
                Else
                    ListBox7.Items.Add(kxu() & SharedState.KabeYoso(kyuuf - 29, 1))
                End If
                If SharedState.KabeYoso(kyuuf - 29, 2) = "" Then
                    ListBox7.Items.Add(kxv())
                Else
                    ListBox7.Items.Add(kxv() & SharedState.KabeYoso(kyuuf - 29, 2))
                End If
            ElseIf kyuuf = 48 Then
                ' Value 48, lying between the ranges, is not read from KabeYoso; its lines come
                ' straight from the Text制震壁付 text boxes, with the Text制震壁付剛性 line only when
                ' TaiShindan is 2.
                ListBox7.Items.Add(ovo() & Text制震壁付.Text)
                ListBox7.Items.Add(kxr() & Format(Val(Text制震壁付耐力.Text), ieo()))
                If SharedState.TaiShindan = 2 Then
                    ListBox7.Items.Add(ovp() & Val(Text制震壁付剛性.Text))
                End If
            End If
            '20160506精密用開口要素追加
        ElseIf SharedState.TaiShindan = 1 And Radio精密開口有.Checked = True Then
            ' Radio精密開口窓 checked adds the kxw() line, otherwise the kxx() line.
            If Radio精密開口窓.Checked = True Then
                ListBox7.Items.Add(kxw())
            Else
                ListBox7.Items.Add(kxx())
            End If
        End If


    End Sub
#End Region

#Region "矩形グリッド分割"
    ''' <summary>
    ''' Wired to CheckedChanged of all seven point-style buttons, so it runs both when a button
    ''' gains its check and when one loses it.
    ''' </summary>
    Private Sub OnPointStyleChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton線上点.CheckedChanged, RadioButton直角点.CheckedChanged, RadioButton中点.CheckedChanged, RadioButton交点.CheckedChanged, RadioButton端点.CheckedChanged, RadioButtonフリー.CheckedChanged, RadioButtonグリッド.CheckedChanged
        'もし、ラジオボタンがチェックしていたら表示する。
        RadioButtonグリッド.FlatStyle = FlatStyle.Standard
        RadioButtonフリー.FlatStyle = FlatStyle.Standard
        RadioButton端点.FlatStyle = FlatStyle.Standard
        RadioButton交点.FlatStyle = FlatStyle.Standard
        RadioButton線上点.FlatStyle = FlatStyle.Standard
        RadioButton直角点.FlatStyle = FlatStyle.Standard
        RadioButton中点.FlatStyle = FlatStyle.Standard
        ' DoEvents lets the reset styles repaint before the panel is hidden and the new state is
        ' set.
        Application.DoEvents()
        ' Panelグリッド分割 is hidden on every call and shown again only in the グリッド branch.
        Panelグリッド分割.Visible = False

        ' CallByName reads the property named by ilo() from the sender, and its value picks the
        ' branch; each branch then tests its own button's Checked.
        Select Case CallByName(sender, ilo(), CallType.Get)
            Case 80
                ' When the button has just lost its check the branch leaves with Exit Sub, so
                ' PointStyle, the status text and the redraw below come only from the newly
                ' checked button.
                If RadioButtonグリッド.Checked = True Then
                    RadioButtonグリッド.FlatStyle = FlatStyle.Popup
                    Application.DoEvents()
                    Panelグリッド分割.Visible = True

                    ' In the グリッド branch the status label shows the same text the split group
                    ' shows for its currently checked division button.
                    If RadioButton２分割.Checked = True Then
                        ToolStripStatusLabel4.Text = oup()
                    ElseIf RadioButton３分割.Checked = True Then
                        ToolStripStatusLabel4.Text = ouq()
                    ElseIf RadioButton４分割.Checked = True Then
                        ToolStripStatusLabel4.Text = our()
                    ElseIf RadioButton６分割.Checked = True Then
                        ToolStripStatusLabel4.Text = ous()
                    End If

                    ' PointStyle codes set here: 0 for フリー, 1 for 端点, 2 for 交点, 3 for グリッド, 4 for
                    ' 中点, 5 for 線上点 and 6 for 直角点.
                    PointStyle = 3
                Else
                    Exit Sub
                End If

            Case 81
                If RadioButtonフリー.Checked = True Then
                    RadioButtonフリー.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouu()
                    PointStyle = 0
                Else
                    Exit Sub
                End If

            Case 82
                If RadioButton端点.Checked = True Then
                    RadioButton端点.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouv()
                    PointStyle = 1
                Else
                    Exit Sub
                End If

            Case 83
                If RadioButton交点.Checked = True Then
                    RadioButton交点.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouw()
                    PointStyle = 2
                    ' ComputeIntersections runs only when 交点 is chosen, before the redraw below.
                    ComputeIntersections()
                Else
                    Exit Sub
                End If

            Case 84
                '線上点
                If RadioButton線上点.Checked = True Then
                    RadioButton線上点.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = oux()
                    PointStyle = 5
                Else
                    Exit Sub
                End If


                '直角点
            Case 85
                If RadioButton直角点.Checked = True Then
                    RadioButton直角点.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouy()
                    PointStyle = 6
                Else
                    Exit Sub
                End If

                '中点
            Case 86
                If RadioButton中点.Checked = True Then
                    RadioButton中点.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouz()
                    PointStyle = 4
                Else
                    Exit Sub
                End If


        End Select
        ' No redraw happens while GRIDONCHK is True; otherwise the DXF view is redrawn with
        ' RedrawCanvas, and the main view with GamenSaihyoji only when _clickCount is 0.
        If GRIDONCHK = False Then
            If DxfDisplayChk = True Then
                RedrawCanvas()
            Else
                If _clickCount = 0 Then GamenSaihyoji()
            End If

        End If

        'フォーカスをメインボードに移したい。
        If DxfDisplayChk = True Then
            ' Focus goes to sub_bord when DxfDisplayChk is True, otherwise to main_bord only when
            ' FocusCHK is True.
            sub_bord.Focus()
        Else
            If FocusCHK = True Then main_bord.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Wired to CheckedChanged of the four split buttons; as in the point-style handler, the call
    ''' for a button losing its check exits early and does not redraw.
    ''' </summary>
    Private Sub OnGridSplitChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton６分割.CheckedChanged, RadioButton４分割.CheckedChanged, RadioButton３分割.CheckedChanged, RadioButton２分割.CheckedChanged
        'もし、ラジオボタンがチェックしていたら表示する。
        RadioButton２分割.FlatStyle = FlatStyle.Standard
        RadioButton３分割.FlatStyle = FlatStyle.Standard
        RadioButton４分割.FlatStyle = FlatStyle.Standard
        RadioButton６分割.FlatStyle = FlatStyle.Standard


        Select Case CallByName(sender, ilo(), CallType.Get)
            Case 90
                If RadioButton２分割.Checked = True Then
                    RadioButton２分割.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = oup()
                    ' _gridDivisions takes the count itself, 2, 3, 4 or 6, not the branch value
                    ' 90–93.
                    _gridDivisions = 2
                Else
                    Exit Sub
                End If
            Case 91
                If RadioButton３分割.Checked = True Then
                    RadioButton３分割.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ouq()
                    _gridDivisions = 3
                Else
                    Exit Sub
                End If
            Case 92
                If RadioButton４分割.Checked = True Then
                    RadioButton４分割.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = our()
                    _gridDivisions = 4
                Else
                    Exit Sub
                End If
            Case 93
                If RadioButton６分割.Checked = True Then
                    RadioButton６分割.FlatStyle = FlatStyle.Popup
                    ToolStripStatusLabel4.Text = ous()
                    _gridDivisions = 6
                Else
                    Exit Sub
                End If
        End Select
        '描画する
        GamenSaihyoji()
        ' Unlike the point-style handler, the redraw and focus here are not gated by GRIDONCHK,
        ' DxfDisplayChk or FocusCHK.
        main_bord.Focus()
    End Sub


#End Region

#Region "上階、当階、下階"
    ''' <summary>
    ''' Runs on CheckedChanged of the three floor buttons; a newly checked floor always resets
    ''' _flipped to True and _currentStage to 1.
    ''' </summary>
    Private Sub OnFloorChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton上階.CheckedChanged, RadioButton当階.CheckedChanged, RadioButton下階.CheckedChanged
        'もし、ラジオボタンがチェックしていたら表示する。
        RadioButton下階.FlatStyle = FlatStyle.Standard
        RadioButton当階.FlatStyle = FlatStyle.Standard
        RadioButton上階.FlatStyle = FlatStyle.Standard

        Select Case CallByName(sender, ilo(), CallType.Get)
            Case 95
                If RadioButton下階.Checked = True Then
                    RadioButton下階.FlatStyle = FlatStyle.Popup
                Else
                    Exit Sub
                End If
            Case 96
                If RadioButton当階.Checked = True Then
                    RadioButton当階.FlatStyle = FlatStyle.Popup
                Else
                    Exit Sub
                End If
            Case 97
                If RadioButton上階.Checked = True Then
                    RadioButton上階.FlatStyle = FlatStyle.Popup
                Else
                    Exit Sub
                End If
        End Select
        'フォーカスをメインボードに移したい。
        main_bord.Focus()
        _flipped = True
        _currentStage = 1
        ' The redraw is skipped while _isFullscreen is True.
        If _isFullscreen = False Then GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Handles Click of 上階 and 下階 only; after OnFloorChecked has set _currentStage to 1, the next
    ''' Click just moves it to 2 without redrawing.
    ''' </summary>
    Private Sub OnFloorToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton上階.Click, RadioButton下階.Click
        If _currentStage = 1 Then
            _currentStage = 2
        Else
            ' Once _currentStage is 2, each further Click flips _flipped and redraws; 当階 has no
            ' Click handler, so it never toggles.
            If _flipped = True Then
                _flipped = False
            Else
                _flipped = True
            End If

            ' This redraw is made even when _isFullscreen is True.
            GamenSaihyoji()
        End If
    End Sub
#End Region

End Class
End Namespace
