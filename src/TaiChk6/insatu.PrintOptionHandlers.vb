' Implements the event handlers behind the print-options form. Choosing a printer fills a
' paper-source list and a parallel combo of display names whose indexes must stay aligned. The
' all-pages radio pair bulk-sets the report-section check boxes. Each section check box enables,
' disables, checks or clears its own sub-options according to flags in StructuralCalc.SharedState.
' Because WinForms raises CheckedChanged only when a value actually changes, setting Checked in
' one handler can run another handler first, so the order of assignments decides the final state.
Imports System.Drawing.Printing
Namespace TaiChk6
Partial Public Class insatu
    Inherits Form
Private Sub Comboプリンター_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comboプリンター.TextChanged
        'プリンターセット
        PrintDocument1.PrinterSettings.PrinterName = Trim(Comboプリンター.Text)
        給紙SUBList.Items.Clear()
        Combo給紙.Items.Clear()
        Combo給紙.Text = ""

        ' Both lists are rebuilt in the same order, so position ii in Combo給紙 names the
        ' PaperSource at position ii in 給紙SUBList; SelectPaperSourceItem relies on this alignment.
        Dim ii As Integer
        For Each p As PaperSource In PrintDocument1.PrinterSettings.PaperSources
            給紙SUBList.Items.Add(p)
        Next p
        For ii = 0 To 給紙SUBList.Items.Count - 1
            Dim saf As String
            saf = 給紙SUBList.Items(ii).ToString
            ' The display name is the text after the first Messages.ilp marker. If the marker is
            ' absent, InStr returns 0 and Mid starts at position 1, keeping the whole string. For
            ' example, if the marker sits at position 12, the text is kept from position 13.
            saf = Mid$(saf, InStr(saf, StructuralCalc.Messages.ilp) + 1)
            ' The text is then cut just before the first Messages.ilq marker; if that marker sits
            ' at position 8 of the remainder, 7 characters are kept. If it is absent, InStr gives
            ' 0 and Left is called with length -1, which raises an exception.
            saf = Microsoft.VisualBasic.Left(saf, InStr(saf, StructuralCalc.Messages.ilq) - 1)
            saf = Trim(saf)
            Combo給紙.Items.Add(saf)
        Next ii

    End Sub

    ''' <summary>
    ''' Copies the combo's selected index onto the hidden source list. When the combo has no
    ''' selection (index -1) or the index is past the last source, no iteration matches and the
    ''' list's selection stays as it was.
    ''' </summary>
    Private Sub SelectPaperSourceItem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo給紙.SelectedIndexChanged
        Dim ii As Integer
        For ii = 0 To 給紙SUBList.Items.Count - 1
            ' The source at the same position as the chosen name is selected.
            If ii = Combo給紙.SelectedIndex Then
                給紙SUBList.SelectedIndex = ii
                Exit For
            End If
        Next ii
    End Sub

    Private Sub Radio全頁印刷無_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio全頁印刷無.CheckedChanged, Radio全頁印刷有.CheckedChanged
        ' The branch is chosen from a property, named by Messages.ilo, that is read from the
        ' sender by late binding. Value 0 selects every section and value 1 clears them. The
        ' handler is attached to both radios, and for any other value only the _sheetCounts reset
        ' at the end runs.
        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 0 Then
            Check表紙.Enabled = True
            Check総合評価.Enabled = True
            Check建物概要調査.Enabled = True
            Check聞取調査.Enabled = True
            Check伝統老朽度.Enabled = True
            Check平面図.Enabled = True

            Check水平構面.Enabled = True
            Check建物概要.Enabled = True
            Check壁仕様一覧.Enabled = True
            Check床面積.Enabled = True
            Check耐力要素.Enabled = True
            Check劣化度低減.Enabled = True
            Check必要保有耐力.Enabled = True
            Check注意事項.Enabled = True

            ' Each Checked assignment that changes a value runs that box's own handler first. For
            ' example, checking Check平面図 runs OnPlanChanged, which sets the per-floor boxes from
            ' Kaidate before this method continues.
            Check表紙.Checked = True
            Check総合評価.Checked = True
            Check建物概要調査.Checked = True
            Check聞取調査.Checked = True
            Check伝統老朽度.Checked = True
            Check平面図.Checked = True


            Check水平構面.Checked = True
            Check建物概要.Checked = True
            Check壁仕様一覧.Checked = True
            Check床面積.Checked = True
            Check耐力要素.Checked = True
            Check劣化度低減.Checked = True
            Check必要保有耐力.Checked = True
            Check注意事項.Checked = True
            ' This diagnosis-type check overrides the blanket selection above. When TaiShindan is
            ' 1, the horizontal-plane section ends unchecked and locked, so
            ' OnHorizontalPlaneChanged may run twice, checking and then clearing its floor boxes.
            ' With any other value, the deterioration-reduction and notes sections are forced off
            ' instead.
            If StructuralCalc.SharedState.TaiShindan = 1 Then
                Check水平構面.Checked = False
                Check水平構面.Enabled = False
                Check平面劣化.Enabled = False
            Else
                Check劣化度低減.Checked = False
                Check注意事項.Checked = False
                Check劣化度低減.Enabled = False
                Check注意事項.Enabled = False
                Check平面劣化.Enabled = True
            End If
            ' The first branch is empty, so the extra sections below are only touched when
            ' KanaKeisanCHK is 1.
            If StructuralCalc.SharedState.KanaKeisanCHK <> 1 Then

            ElseIf StructuralCalc.SharedState.KanaKeisanCHK = 1 Then

                ' Only axis-drawing boxes that are already enabled get checked, so boxes that were
                ' locked elsewhere stay off.
                If Check軸組Ｘ方向.Enabled = True Then Check軸組Ｘ方向.Checked = True
                If Check軸組Ｙ方向.Enabled = True Then Check軸組Ｙ方向.Checked = True
                If Check軸組斜め方向.Enabled = True Then Check軸組斜め方向.Checked = True
                ' The hardware sub-options are selected only when the N-value list can be used.
                ' Checking Check平面図金物 also runs OnHardwareChanged, which then re-applies its own
                ' defaults to Check金物数量, Check壁倍率表示 and CheckＮ値表示.
                If CheckＮ値一覧.Enabled = True Then
                    CheckＮ値一覧.Checked = True
                    Check平面図金物.Checked = True
                    Check金物一覧表.Checked = True
                    Check金物数量.Checked = True
                    Check壁倍率表示.Checked = True
                    CheckＮ値表示.Checked = True
                End If
                Check補足説明.Checked = True
                Check全頁選択.Checked = True
            End If

            Check目次印刷.Checked = True


            ' The duplex flag follows the mode: it is set in all-pages mode and cleared in the
            ' other branch.
            _isDuplex = True

            ' The chosen radio is marked by a light cyan background and the other is returned to
            ' the system control colour; the origin radios use the same scheme.
            Radio全頁印刷有.BackColor = Color.FromArgb(192, 255, 255)
            Radio全頁印刷無.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 1 Then

            Check表紙.Enabled = True
            Check総合評価.Enabled = True
            Check建物概要調査.Enabled = True
            Check聞取調査.Enabled = True
            Check伝統老朽度.Enabled = True
            Check平面図.Enabled = True

            Check水平構面.Enabled = True
            Check建物概要.Enabled = True
            Check壁仕様一覧.Enabled = True
            Check床面積.Enabled = True
            Check耐力要素.Enabled = True
            Check劣化度低減.Enabled = True
            Check必要保有耐力.Enabled = True
            Check注意事項.Enabled = True

            Check表紙.Checked = False
            Check総合評価.Checked = False
            Check建物概要調査.Checked = False
            Check聞取調査.Checked = False
            Check伝統老朽度.Checked = False
            Check平面図.Checked = False


            Check水平構面.Checked = False
            Check建物概要.Checked = False
            Check壁仕様一覧.Checked = False
            Check床面積.Checked = False
            Check耐力要素.Checked = False
            Check劣化度低減.Checked = False
            Check必要保有耐力.Checked = False
            Check注意事項.Checked = False
            ' Applies the same diagnosis-type locks as the all-pages branch, so each section stays
            ' disabled in every mode for the type that forbids it.
            If StructuralCalc.SharedState.TaiShindan = 1 Then
                Check水平構面.Checked = False
                Check水平構面.Enabled = False
            Else
                Check劣化度低減.Checked = False
                Check注意事項.Checked = False
                Check劣化度低減.Enabled = False
                Check注意事項.Enabled = False

            End If

            ' Unchecking Check平面図 above has already cleared these boxes through OnPlanChanged, but
            ' only if it was checked before. Setting them here again gives the same cleared,
            ' disabled state even when no event fired.
            Check平面改修.Checked = False
            Check平面基礎.Checked = False
            Check平面接合.Checked = False
            Check平面劣化.Checked = False
            Check平面外内壁高.Checked = False
            Check平面壁高さ.Checked = False

            Check平面改修.Enabled = False
            Check平面基礎.Enabled = False
            Check平面接合.Enabled = False
            Check平面劣化.Enabled = False
            Check平面外内壁高.Enabled = False
            Check平面壁高さ.Enabled = False

            Check面積壁長ライン図.Enabled = False


            Check目次印刷.Checked = False


            _isDuplex = False
            Check平面１階.Checked = False
            Check平面２階.Checked = False
            Check平面３階.Checked = False
            Check平面１階.Enabled = False
            Check平面２階.Enabled = False
            Check平面３階.Enabled = False

            ' These boxes are cleared only when KanaKeisanCHK is 1, mirroring the branch that
            ' selects them.
            If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
                Check軸組Ｘ方向.Checked = False
                Check軸組Ｙ方向.Checked = False
                Check軸組斜め方向.Checked = False
                CheckＮ値一覧.Checked = False
                Check補足説明.Checked = False
                Check全頁選択.Checked = False
            End If


            Radio全頁印刷有.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio全頁印刷無.BackColor = Color.FromArgb(192, 255, 255)
        End If

        ' Both modes zero all 31 entries, indexes 0 through 30. The axis, plan and N-value
        ' handlers do the same whenever their selection changes.
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
    End Sub

    Private Sub OnOriginChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio原点左下.CheckedChanged, Radio原点右下.CheckedChanged, Radio原点左上.CheckedChanged, Radio原点ＤＦ.CheckedChanged, Radio原点右上.CheckedChanged
        ' Stores the sender's late-bound property value as the chosen origin, then repaints all
        ' five radios. Each value from 0 to 4 highlights exactly one radio, and any other value
        ' leaves all five in the plain control colour.
        _labelSource = CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get)
        Radio原点ＤＦ.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点左下.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点左上.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点右上.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点右下.BackColor = Color.FromKnownColor(KnownColor.Control)

        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 0 Then
            Radio原点ＤＦ.BackColor = Color.FromArgb(192, 255, 255)
        End If
        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 1 Then
            Radio原点左下.BackColor = Color.FromArgb(192, 255, 255)
        End If
        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 2 Then
            Radio原点左上.BackColor = Color.FromArgb(192, 255, 255)
        End If
        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 3 Then
            Radio原点右上.BackColor = Color.FromArgb(192, 255, 255)
        End If
        If CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get) = 4 Then
            Radio原点右下.BackColor = Color.FromArgb(192, 255, 255)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the check box into the shared flag DATEinsatuCHK, as 1 when checked and 0 otherwise.
    ''' </summary>
    Private Sub OnDatePrintChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check日付印刷.CheckedChanged
        If Check日付印刷.Checked = True Then
            StructuralCalc.SharedState.DATEinsatuCHK = 1
        Else
            StructuralCalc.SharedState.DATEinsatuCHK = 0
        End If
    End Sub

    ''' <summary>
    ''' Only recolours the affected sections, blue while reduced printing is on and black otherwise;
    ''' no print setting is stored here.
    ''' </summary>
    Private Sub OnReducedPrintChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check縮小印刷.CheckedChanged
        If Check縮小印刷.Checked = False Then
            Check軸組Ｘ方向.ForeColor = Color.Black
            Check軸組Ｙ方向.ForeColor = Color.Black
            Check軸組斜め方向.ForeColor = Color.Black
            Check水平構面.ForeColor = Color.Black
            Check縮小印刷.ForeColor = Color.Black
        Else
            Check軸組Ｘ方向.ForeColor = Color.Blue
            Check軸組Ｙ方向.ForeColor = Color.Blue
            Check軸組斜め方向.ForeColor = Color.Blue
            Check水平構面.ForeColor = Color.Blue
            Check縮小印刷.ForeColor = Color.Blue
        End If
    End Sub

    ''' <summary>
    ''' The start-number box is emptied and disabled when page numbering is off. Turning numbering
    ''' on resets it to 1, which is converted to the text "1".
    ''' </summary>
    Private Sub OnPagePrintChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Checkページ印刷.CheckedChanged
        If Checkページ印刷.Checked = False Then
            Label11.Enabled = False
            Text印刷開始番号.Enabled = False
            Text印刷開始番号.Text = ""
        Else
            Label11.Enabled = True
            Text印刷開始番号.Enabled = True
            Text印刷開始番号.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Turning A3 off always disables the A3 preview. Turning it on enables the preview only if the
    ''' plan section is checked, or if both the N-value list and the hardware plan are checked;
    ''' otherwise the button keeps its current state.
    ''' </summary>
    Private Sub OnPlanA3Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check平面図Ａ３.CheckedChanged
        If Check平面図Ａ３.Checked = False Then
            Check平面図.ForeColor = Color.Black
            Check平面図金物.ForeColor = Color.Black
            Check平面図Ａ３.ForeColor = Color.Black
            ButtonプレビューＡ３.Enabled = False
        Else
            Check平面図.ForeColor = Color.Red
            Check平面図金物.ForeColor = Color.Red
            Check平面図Ａ３.ForeColor = Color.Red
            If Check平面図.Checked = True Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = True) Then
                ButtonプレビューＡ３.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the paper-feed option is off, the source name is cleared and the combo is locked;
    ''' turning it back on does not restore an earlier choice.
    ''' </summary>
    Private Sub OnPaperFeedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check給紙方法.CheckedChanged
        If Check給紙方法.Checked = False Then
            Combo給紙.Text = ""
            Combo給紙.Enabled = False
        Else
            Combo給紙.Enabled = True
        End If
    End Sub
    Private Sub OnAxisXChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check軸組Ｘ方向.CheckedChanged
        ' A change to this axis selection zeroes _sheetCounts. Unchecking the box also clears and
        ' disables the axis-name input and its labels.
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
        If Check軸組Ｘ方向.Checked = True Then
            Text軸組Ｘ方向Ｙ名.Enabled = True
            Label1.Enabled = True
            Label2.Enabled = True
        Else
            Text軸組Ｘ方向Ｙ名.Text = ""
            Text軸組Ｘ方向Ｙ名.Enabled = False
            Label1.Enabled = False
            Label2.Enabled = False
        End If
    End Sub
    Private Sub OnAxisYChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check軸組Ｙ方向.CheckedChanged
        ' Same pattern as OnAxisXChanged, applied to the Y-direction axis-name box and Label5 and
        ' Label3.
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
        If Check軸組Ｙ方向.Checked = True Then
            Text軸組Ｙ方向Ｘ名.Enabled = True
            Label5.Enabled = True
            Label3.Enabled = True
        Else
            Text軸組Ｙ方向Ｘ名.Text = ""
            Text軸組Ｙ方向Ｘ名.Enabled = False
            Label5.Enabled = False
            Label3.Enabled = False
        End If
    End Sub
    Private Sub OnAxisDiagonalChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check軸組斜め方向.CheckedChanged
        ' Same pattern as OnAxisXChanged, applied to the diagonal axis box and Label6 and Label4.
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
        If Check軸組斜め方向.Checked = True Then
            Text軸組斜め軸.Enabled = True
            Label6.Enabled = True
            Label4.Enabled = True
        Else
            Text軸組斜め軸.Text = ""
            Text軸組斜め軸.Enabled = False
            Label6.Enabled = False
            Label4.Enabled = False
        End If
    End Sub
    Private Sub FilterKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text軸組Ｘ方向Ｙ名.KeyPress, Text軸組Ｙ方向Ｘ名.KeyPress, Text軸組斜め軸.KeyPress, Text印刷部数.KeyPress, Text印刷開始番号.KeyPress
        ' A keystroke is swallowed by setting Handled when it falls outside the range from
        ' Messages.П to Messages.hrp, unless it equals Messages.ilm or Messages.iln. All five
        ' numeric-entry text boxes share this filter.
        If e.KeyChar < StructuralCalc.Messages.П Or e.KeyChar > StructuralCalc.Messages.hrp Then
            If e.KeyChar <> StructuralCalc.Messages.ilm And e.KeyChar <> StructuralCalc.Messages.iln Then
                e.Handled = True
                Exit Sub

            End If
        End If
    End Sub

    ''' <summary>
    ''' The two building-outline sub-parts follow the parent box, being checked and enabled with it
    ''' and cleared and disabled without it.
    ''' </summary>
    Private Sub OnBuildingOutlineChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check建物概要調査.CheckedChanged
        If Check建物概要調査.Checked = True Then
            Check建物概要調査Ａ.Checked = True
            Check建物概要調査Ｂ.Checked = True
            Check建物概要調査Ａ.Enabled = True
            Check建物概要調査Ｂ.Enabled = True
        Else
            Check建物概要調査Ａ.Checked = False
            Check建物概要調査Ｂ.Checked = False
            Check建物概要調査Ａ.Enabled = False
            Check建物概要調査Ｂ.Enabled = False
        End If
    End Sub

    Private Sub OnPlanChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check平面図.CheckedChanged
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
        If Check平面図.Checked = True Then
            ' Plan renovation is pre-checked only for diagnosis contents 2, 4 or 5. For any other
            ' value it stays unchecked but can still be chosen.
            If StructuralCalc.SharedState.SindanNaiyoChk = 2 Or StructuralCalc.SharedState.SindanNaiyoChk = 4 Or StructuralCalc.SharedState.SindanNaiyoChk = 5 Then
                Check平面改修.Checked = True
                Check平面改修.Enabled = True
            Else
                Check平面改修.Checked = False
                Check平面改修.Enabled = True
            End If
            Check平面接合.Checked = True
            Check平面基礎.Checked = True
            Check平面接合.Enabled = True
            Check平面基礎.Enabled = True
            Check平面外内壁高.Enabled = True
            Check平面外内壁高.Checked = True
            ' Val returns 0 for empty or non-numeric text, so a blank height counts as at most
            ' 3.2. For example, with TasetuTiku = 1 and heights "2.9", "3.0" and "", the
            ' wall-height option is cleared and locked.
            If StructuralCalc.SharedState.TasetuTiku = 1 And Val(My.Forms.maincad.StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(My.Forms.maincad.StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(My.Forms.maincad.StoryHeightThirdFloorTextBox.Text) <= 3.2 Then
                Check平面壁高さ.Checked = False
                Check平面壁高さ.Enabled = False
            Else
                Check平面壁高さ.Checked = True
                Check平面壁高さ.Enabled = True
            End If

            If StructuralCalc.SharedState.TairyokuKeisan = 11 Then
                Check面積壁長ライン図.Enabled = True
                Check面積壁長ライン図.Checked = True
            Else
                Check面積壁長ライン図.Enabled = False
                Check面積壁長ライン図.Checked = False
            End If
            ' Plan deterioration is switched on only for TaiShindan 2. For other values it keeps
            ' whatever state the all-pages handler gave it.
            If StructuralCalc.SharedState.TaiShindan = 2 Then
                Check平面劣化.Checked = True
                Check平面劣化.Enabled = True
            End If
            ' Kaidate values 0, 1 and 2 select one, two and three floors. Any other value leaves
            ' the floor boxes unchanged.
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Check平面１階.Checked = True
                Check平面２階.Checked = False
                Check平面３階.Checked = False
                Check平面１階.Enabled = True
                Check平面２階.Enabled = False
                Check平面３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
                Check平面１階.Checked = True
                Check平面２階.Checked = True
                Check平面３階.Checked = False
                Check平面１階.Enabled = True
                Check平面２階.Enabled = True
                Check平面３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 2 Then
                Check平面１階.Checked = True
                Check平面２階.Checked = True
                Check平面３階.Checked = True
                Check平面１階.Enabled = True
                Check平面２階.Enabled = True
                Check平面３階.Enabled = True
            End If
        Else
            Check平面１階.Checked = False
            Check平面２階.Checked = False
            Check平面３階.Checked = False

            Check平面１階.Enabled = False
            Check平面２階.Enabled = False
            Check平面３階.Enabled = False


            Check平面改修.Checked = False
            Check平面改修.Enabled = False
            Check平面接合.Checked = False
            Check平面基礎.Checked = False
            Check平面接合.Enabled = False
            Check平面基礎.Enabled = False
            Check平面劣化.Checked = False
            Check平面劣化.Enabled = False
            Check平面壁高さ.Checked = False
            Check平面壁高さ.Enabled = False
            Check平面外内壁高.Enabled = False
            Check平面外内壁高.Checked = False
            Check面積壁長ライン図.Enabled = False
            Check面積壁長ライン図.Checked = False
        End If
        ' The preview stays enabled while the N-value list and the hardware plan are both checked,
        ' even after the plan itself is unchecked.
        If Check平面図.Checked = True Then
            If Check平面図Ａ３.Checked = True Then
                ButtonプレビューＡ３.Enabled = True
            End If
        Else
            If Check平面図金物.Checked = False Or (CheckＮ値一覧.Checked = False And Check平面図金物.Checked = True) Then
                ButtonプレビューＡ３.Enabled = False
            End If
        End If
    End Sub

    Private Sub OnHorizontalPlaneChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check水平構面.CheckedChanged
        If Check水平構面.Checked = True Then

            ' The horizontal-plane floor boxes follow the same Kaidate mapping as the plan floors:
            ' 0 gives one floor, 1 gives two and 2 gives three.
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Check水平構１階.Checked = True
                Check水平構２階.Checked = False
                Check水平構３階.Checked = False
                Check水平構１階.Enabled = True
                Check水平構２階.Enabled = False
                Check水平構３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
                Check水平構１階.Checked = True
                Check水平構２階.Checked = True
                Check水平構３階.Checked = False
                Check水平構１階.Enabled = True
                Check水平構２階.Enabled = True
                Check水平構３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 2 Then
                Check水平構１階.Checked = True
                Check水平構２階.Checked = True
                Check水平構３階.Checked = True
                Check水平構１階.Enabled = True
                Check水平構２階.Enabled = True
                Check水平構３階.Enabled = True
            End If
        Else
            Check水平構１階.Checked = False
            Check水平構２階.Checked = False
            Check水平構３階.Checked = False

            Check水平構１階.Enabled = False
            Check水平構２階.Enabled = False
            Check水平構３階.Enabled = False
        End If
    End Sub

    Private Sub OnWallSpecChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check壁仕様一覧.CheckedChanged
        If Check壁仕様一覧.Checked = True Then
            ' When the section is checked, each wall-spec page is turned on only if its flag is
            ' set, _isFirstPass for page 1 and _isLastPass for page 2. Unchecking the section
            ' clears and locks both pages regardless of the flags.
            If _isFirstPass = True Then Check壁仕様１.Checked = True
            If _isFirstPass = True Then Check壁仕様１.Enabled = True
            If _isLastPass = True Then Check壁仕様２.Checked = True
            If _isLastPass = True Then Check壁仕様２.Enabled = True
        Else
            Check壁仕様１.Checked = False
            Check壁仕様２.Checked = False
            Check壁仕様１.Enabled = False
            Check壁仕様２.Enabled = False
        End If
    End Sub

    Private Sub OnLoadBearingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check耐力要素.CheckedChanged
        If Check耐力要素.Checked = True Then
            ' The load-bearing floor boxes use the same Kaidate mapping as the plan and
            ' horizontal-plane sections.
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Check耐力要１階.Checked = True
                Check耐力要２階.Checked = False
                Check耐力要３階.Checked = False
                Check耐力要１階.Enabled = True
                Check耐力要２階.Enabled = False
                Check耐力要３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
                Check耐力要１階.Checked = True
                Check耐力要２階.Checked = True
                Check耐力要３階.Checked = False
                Check耐力要１階.Enabled = True
                Check耐力要２階.Enabled = True
                Check耐力要３階.Enabled = False
            ElseIf StructuralCalc.SharedState.Kaidate = 2 Then
                Check耐力要１階.Checked = True
                Check耐力要２階.Checked = True
                Check耐力要３階.Checked = True
                Check耐力要１階.Enabled = True
                Check耐力要２階.Enabled = True
                Check耐力要３階.Enabled = True
            End If
        Else
            Check耐力要１階.Checked = False
            Check耐力要２階.Checked = False
            Check耐力要３階.Checked = False

            Check耐力要１階.Enabled = False
            Check耐力要２階.Enabled = False
            Check耐力要３階.Enabled = False
        End If
    End Sub

    Private Sub OnNValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckＮ値一覧.CheckedChanged
        For vCnt As Integer = 0 To 30
            _sheetCounts(vCnt) = 0
        Next vCnt
        If CheckＮ値一覧.Checked = True Then
            Check金物一覧表.Enabled = True
            Check平面図金物.Enabled = True
            Check室名表示.Enabled = True
            ' Checking Check平面図金物 here runs OnHardwareChanged, which sets the room-name box from
            ' setting 412. The next line then forces that box back on, so the N-value path always
            ' ends with room names checked.
            Check金物一覧表.Checked = True
            Check平面図金物.Checked = True
            Check室名表示.Checked = True
        Else
            Check金物一覧表.Enabled = False
            Check平面図金物.Enabled = False
            Check室名表示.Enabled = False
            Check金物一覧表.Checked = False
            Check平面図金物.Checked = False
            Check室名表示.Checked = False
        End If
        ' The A3 preview follows the same rule as the other handlers: it is enabled only with A3
        ' on, and disabled only when nothing that feeds the A3 plan remains checked.
        If CheckＮ値一覧.Checked = True And Check平面図金物.Checked = True Then
            If Check平面図Ａ３.Checked = True Then
                ButtonプレビューＡ３.Enabled = True
            End If
        Else
            If Check平面図.Checked = False Then
                ButtonプレビューＡ３.Enabled = False
            End If
        End If
    End Sub
    Private Sub OnHardwareChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check平面図金物.CheckedChanged
        If Check平面図金物.Checked = True Then
            Check金物数量.Enabled = True
            Check壁倍率表示.Enabled = True
            CheckＮ値表示.Enabled = True
            Check室名表示.Enabled = True
            ' Hardware quantities default to on only when _exportState is 1.
            If _exportState = 1 Then

                Check金物数量.Checked = True
            Else

                Check金物数量.Checked = False
            End If
            ' Each display default comes from an environment setting read through Val. A value of
            ' exactly 1 checks the box, and anything else, including empty text, leaves it
            ' unchecked. Entries 410, 411 and 412 govern the wall-ratio, N-value and room-name
            ' boxes.
            If Val(StructuralCalc.SharedState. _
            KankyoSettei(410)) = 1 Then

                Check壁倍率表示.Checked = True
            Else

                Check壁倍率表示.Checked = False
            End If
            If Val(StructuralCalc.SharedState. _
            KankyoSettei(411)) = 1 Then

                CheckＮ値表示.Checked = True
            Else

                CheckＮ値表示.Checked = False
            End If
            If Val(StructuralCalc.SharedState. _
            KankyoSettei(412)) = 1 Then

                Check室名表示.Checked = True
            Else

                Check室名表示.Checked = False
            End If
        Else
            Check金物数量.Enabled = False
            Check壁倍率表示.Enabled = False
            CheckＮ値表示.Enabled = False
            Check室名表示.Enabled = False
            Check金物数量.Checked = False
            Check壁倍率表示.Checked = False
            CheckＮ値表示.Checked = False
            Check室名表示.Checked = False
        End If
        ' The plan check is re-tested so that unchecking the hardware plan disables the preview
        ' only when the plan section is also off.
        If Check平面図金物.Checked = True Then
            If Check平面図Ａ３.Checked = True Then
                ButtonプレビューＡ３.Enabled = True
            End If
        Else
            If Check平面図.Checked = False Then
                ButtonプレビューＡ３.Enabled = False
            End If
        End If
    End Sub
End Class
End Namespace
