' Handles the CheckedChanged events of the main form's radio-button groups for structure type,
' diagnosis stage, joint-hardware calculation, storey-count basis and floor specification. Each
' handler sets SharedState.HozonCHK, gives the checked button a light cyan back colour and resets
' the others to the control colour, then stores a numeric or Boolean code for the choice in
' SharedState. Changing structure type, or turning joint calculation off, can zero rows of
' SharedState.CadData after a Yes/No prompt and then calls ProcessCadData. Setting Checked from
' code raises these events again, so one handler can run nested inside another. Most handlers
' finish with RefreshAll; the joint handler finishes with DrawDiagnosisSheet, and the stage
' handler only changes the window title.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wired to all three structure-type radios, so it can run more than once for a single user
    ''' change; each run applies the branch of whichever radio is checked at that moment, and it
    ''' sets HozonCHK even on the run for the radio being unchecked.
    ''' </summary>
    Private Sub OnStructureTypeChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Radio在来軸組.CheckedChanged, Radio伝統構法.CheckedChanged, Radio枠組工法.CheckedChanged

        ' j serves first as a found flag (0 or 1) for the row scan and is then reused as the
        ' column index when rows are cleared.
        Dim i, j As Integer

        ' Set before any branch, so even a change the user later declines still sets HozonCHK.
        SharedState.HozonCHK = True

        サブパネルToolStripMenuItem.Enabled = True

        If Radio在来軸組.Checked = True Then
            ' CadData rows are indexed from 1 to LineCount and column 0 holds the row's type code;
            ' with no rows there is nothing to conflict, so the prompt is skipped.
            If SharedState.LineCount > 0 Then
                j = 0
                For i = 1 To SharedState.LineCount
                    ' A row conflicts if its type code is 6 with column 15 or column 22 above
                    ' zero, or if its type code is 74 or 75. For example a row (6, ..., col15 = 0,
                    ' ..., col22 = 3) matches, while (6, col15 = 0, col22 = 0) does not. Exit For
                    ' stops at the first hit, since one is enough to need the prompt.
                    If (SharedState.CadData(i, 0) = 6 And (SharedState.CadData(i, 15) > 0 Or SharedState.CadData(i, 22) > 0)) Or SharedState.CadData(i, 0) = 74 Or SharedState.CadData(i, 0) = 75 Then
                        j = 1
                        Exit For
                    End If
                Next
                If j = 1 Then

                    '破壊図が有ります。入力ﾃﾞｰﾀが消えますが変更しますか？
                    If MessageBox.Show(Messages.oao, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        ' The same test as the scan is repeated so that only the conflicting rows
                        ' are cleared; other rows keep their values.
                        For i = 1 To SharedState.LineCount
                            If (SharedState.CadData(i, 0) = 6 And (SharedState.CadData(i, 15) > 0 Or SharedState.CadData(i, 22) > 0)) Or SharedState.CadData(i, 0) = 74 Or SharedState.CadData(i, 0) = 75 Then
                                ' All 80 columns, 0 to 79, are zeroed, including the type code,
                                ' which leaves an empty row rather than removing it, so LineCount
                                ' does not change.
                                For j = 0 To 79
                                    SharedState.CadData(i, j) = 0
                                Next
                            End If
                        Next
                        ' Runs after clearing so the rest of the program works from the reduced
                        ' CadData; when this handler runs again for the same change, the scan
                        ' finds no matches and the prompt does not repeat.
                        ProcessCadData()
                    Else
                        ' Declining checks Radio伝統構法, which raises CheckedChanged and runs this
                        ' handler again through that branch; Exit Sub then skips the rest of this
                        ' run, RefreshAll included, because the nested run has already done that
                        ' work.
                        Radio伝統構法.Checked = True
                        Exit Sub
                    End If
                End If
            End If
            Radio在来軸組.BackColor = Color.FromArgb(192, 255, 255)
            Radio伝統構法.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio枠組工法.BackColor = Color.FromKnownColor(KnownColor.Control)
            SharedState.TaiShindanKOHO = 1
            RadioButton柱入力.Enabled = True
            ' KanaKeisanCHK is set by 接合金物の計算: 1 when joint calculation is on, 0 when off, so 梁入力
            ' is only available here with calculation on.
            If SharedState.KanaKeisanCHK = 1 Then
                RadioButton梁入力.Enabled = True
            Else
                RadioButton梁入力.Enabled = False
            End If
            ' TaiShindanKOHO was set to 1 just above, so this applies Messages.oap as the tooltip.
            If SharedState.TaiShindanKOHO = 1 Then
                ToolTip1.SetToolTip(RadioButton梁入力, Messages.oap)
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                ToolTip1.SetToolTip(RadioButton梁入力, Messages.oaq)
            End If
            ' 精密独立柱算定 is enabled only in the Radio伝統構法 branch, and its result labels are blanked
            ' here and in the Radio枠組工法 branch.
            Button精密独立柱算定.Enabled = False
            Radio接合金物計算有.Enabled = True
            Label54.Text = Messages.oau
            Label55.Text = Messages.oav
            Label111.Text = Messages.oav
            Label116.Text = Messages.oaw
            Label精密独立柱損傷.Text = ""
            Label精密独立柱総本数.Text = ""

        ElseIf Radio伝統構法.Checked = True Then
            If SharedState.LineCount > 0 Then
                j = 0
                For i = 1 To SharedState.LineCount
                    ' This branch looks for a different conflict: rows with type code 4 whose
                    ' column 20 is above zero.
                    If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) > 0 Then
                        j = 1
                        Exit For
                    End If
                Next
                If j = 1 Then
                    '通し柱入力データがあります。入力ﾃﾞｰﾀが消えますが変更しますか？
                    If MessageBox.Show(Messages.oar, Messages.oas, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        For i = 1 To SharedState.LineCount
                            If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) > 0 Then
                                For j = 0 To 79
                                    SharedState.CadData(i, j) = 0
                                Next
                            End If
                        Next
                        ProcessCadData()
                    Else
                        ' Declining puts the check back on Radio在来軸組, which re-enters this handler
                        ' through the first branch, so that branch's own scan and prompt may
                        ' follow.
                        Radio在来軸組.Checked = True
                        Exit Sub
                    End If
                End If
            End If
            Radio在来軸組.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio伝統構法.BackColor = Color.FromArgb(192, 255, 255)
            Radio枠組工法.BackColor = Color.FromKnownColor(KnownColor.Control)
            SharedState.TaiShindanKOHO = 2
            RadioButton柱入力.Enabled = True
            ' Unlike the first branch, 梁入力 is enabled here whatever KanaKeisanCHK holds, and
            ' 接合金物の計算 also keeps it enabled for TaiShindanKOHO 2 when calculation is turned off.
            RadioButton梁入力.Enabled = True
            ' TaiShindanKOHO was just set to 2, so the tooltip applied is Messages.oaq.
            If SharedState.TaiShindanKOHO = 1 Then
                ToolTip1.SetToolTip(RadioButton梁入力, Messages.oat)
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                ToolTip1.SetToolTip(RadioButton梁入力, Messages.oaq)
            End If

            Label54.Text = Messages.oau
            Label55.Text = Messages.oav
            Label111.Text = Messages.oav
            Label116.Text = Messages.oaw

            Button精密独立柱算定.Enabled = True
            Radio接合金物計算有.Enabled = True

        ElseIf Radio枠組工法.Checked = True Then
            If SharedState.LineCount > 0 Then
                j = 0
                For i = 1 To SharedState.LineCount
                    ' Uses the same conflict test as the Radio在来軸組 branch; only the prompt text,
                    ' Messages.oax, differs.
                    If (SharedState.CadData(i, 0) = 6 And (SharedState.CadData(i, 15) > 0 Or SharedState.CadData(i, 22) > 0)) Or SharedState.CadData(i, 0) = 74 Or SharedState.CadData(i, 0) = 75 Then
                        j = 1
                        Exit For
                    End If
                Next
                If j = 1 Then
                    '破壊図が有ります。入力ﾃﾞｰﾀが消えますが変更しますか？
                    If MessageBox.Show(Messages.oax, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        For i = 1 To SharedState.LineCount
                            If (SharedState.CadData(i, 0) = 6 And (SharedState.CadData(i, 15) > 0 Or SharedState.CadData(i, 22) > 0)) Or SharedState.CadData(i, 0) = 74 Or SharedState.CadData(i, 0) = 75 Then
                                For j = 0 To 79
                                    SharedState.CadData(i, j) = 0
                                Next
                            End If
                        Next
                        ProcessCadData()
                    Else
                        ' Declining here also checks Radio伝統構法, not Radio在来軸組, and re-enters this
                        ' handler through that branch.
                        Radio伝統構法.Checked = True
                        Exit Sub
                    End If
                End If
            End If
            Radio在来軸組.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio伝統構法.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio枠組工法.BackColor = Color.FromArgb(192, 255, 255)
            ' TaiShindanKOHO holds 1, 2 or 3 for the three radios, and 接合金物の計算 reads it to decide
            ' whether 梁入力 stays enabled.
            SharedState.TaiShindanKOHO = 3
            RadioButton柱入力.Enabled = False
            RadioButton梁入力.Enabled = False
            Label54.Text = Messages.oay
            Label55.Text = Messages.oaz
            Label111.Text = Messages.oba
            Label116.Text = Messages.oaw
            Button精密独立柱算定.Enabled = False
            ' Joint calculation is disabled here and forced off; checking Radio接合金物計算無 raises its
            ' CheckedChanged, so 接合金物の計算 runs inside this handler, sets KanaKeisanCHK to 0, may
            ' prompt to clear type-9 rows and draws the diagnosis sheet before RefreshAll runs
            ' below.
            Radio接合金物計算有.Enabled = False
            Radio接合金物計算無.Checked = True

            Label精密独立柱損傷.Text = ""
            Label精密独立柱総本数.Text = ""
            サブパネルToolStripMenuItem.Enabled = False
        End If
        ' Reached only when no prompt was declined.
        RefreshAll()

    End Sub

    ''' <summary>
    ''' Maps the six stage radios to SindanNaiyoChk 0 to 5 and rebuilds the window title; it does
    ''' not call RefreshAll or ProcessCadData.
    ''' </summary>
    Private Sub OnDiagnosisStageChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio加筆無し.CheckedChanged, Radio加筆補強前.CheckedChanged, _
    Radio加筆改診断.CheckedChanged, Radio加筆改完了.CheckedChanged, Radio加筆診断時.CheckedChanged, _
    Radio加筆補強後.CheckedChanged

        SharedState.HozonCHK = True

        If Radio加筆無し.Checked = True Then
            Radio加筆無し.BackColor = Color.FromArgb(192, 255, 255)
            Radio加筆補強前.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強後.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆診断時.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改完了.BackColor = Color.FromKnownColor(KnownColor.Control)

            SharedState.SindanNaiyoChk = 0

            ' The title is built in three ways: with FormNameChk True it is Messages.nqg plus
            ' FileName; otherwise, when EhimeSyosiki(3) has text, it is Messages.nqg plus that
            ' text plus a closing message; when EhimeSyosiki(3) is empty, a fixed message is used.
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.knv
                Else
                    Me.Text = Messages.nqg
                End If
            Else
                ' This branch alone adds no stage suffix after FileName; the other five add their
                ' own suffix message.
                Me.Text = Messages.nqg & SharedState.FileName
            End If

        ElseIf Radio加筆補強前.Checked = True Then
            Radio加筆無し.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強前.BackColor = Color.FromArgb(192, 255, 255)
            Radio加筆補強後.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆診断時.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改完了.BackColor = Color.FromKnownColor(KnownColor.Control)

            ' For example, checking Radio加筆補強前 with FormNameChk True gives SindanNaiyoChk = 1 and
            ' the title Messages.nqg & FileName & Messages.nqj.
            SharedState.SindanNaiyoChk = 1
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqh
                Else
                    ' The empty-EhimeSyosiki(3) case uses a separate message for each stage rather
                    ' than Messages.nqg.
                    Me.Text = Messages.nqi
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqj
            End If

        ElseIf Radio加筆補強後.Checked = True Then
            Radio加筆無し.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強前.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強後.BackColor = Color.FromArgb(192, 255, 255)
            Radio加筆診断時.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改完了.BackColor = Color.FromKnownColor(KnownColor.Control)

            SharedState.SindanNaiyoChk = 2
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqk
                Else
                    Me.Text = Messages.nql
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqm
            End If

        ElseIf Radio加筆診断時.Checked = True Then
            Radio加筆無し.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強前.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強後.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆診断時.BackColor = Color.FromArgb(192, 255, 255)
            Radio加筆改診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改完了.BackColor = Color.FromKnownColor(KnownColor.Control)

            SharedState.SindanNaiyoChk = 3
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqn
                Else
                    Me.Text = Messages.nqo
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqp
            End If

        ElseIf Radio加筆改診断.Checked = True Then
            Radio加筆無し.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強前.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強後.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆診断時.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改診断.BackColor = Color.FromArgb(192, 255, 255)
            Radio加筆改完了.BackColor = Color.FromKnownColor(KnownColor.Control)


            ' Values follow the ElseIf order, not the order of the Handles list: 加筆改診断 is 4 and
            ' 加筆改完了 is 5.
            SharedState.SindanNaiyoChk = 4
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqq
                Else
                    Me.Text = Messages.nqr
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqs
            End If


        ElseIf Radio加筆改完了.Checked = True Then
            Radio加筆無し.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強前.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆補強後.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆診断時.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改診断.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio加筆改完了.BackColor = Color.FromArgb(192, 255, 255)

            SharedState.SindanNaiyoChk = 5
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqt
                Else
                    Me.Text = Messages.nqu
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqv
            End If

        End If

    End Sub


    ''' <summary>
    ''' Turns joint-hardware calculation on or off; KanaKeisanCHK, set here to 1 or 0, is what
    ''' OnStructureTypeChecked reads to decide whether 梁入力 is enabled.
    ''' </summary>
    Private Sub 接合金物の計算(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio接合金物計算無.CheckedChanged, Radio接合金物計算有.CheckedChanged
        Dim ii, jj, a As Integer

        SharedState.HozonCHK = True

        ' Calculation cannot stay on while Radio３階建 is checked: checking Radio接合金物計算無 runs this
        ' handler again, nested, through the off branch, which does the full switch-off and
        ' drawing; Exit Sub then skips DrawDiagnosisSheet in this outer run.
        If Radio接合金物計算有.Checked = True Then
            If Radio３階建.Checked = True Then
                SharedState.KanaKeisanCHK = 0
                Radio接合金物計算無.Checked = True
                Check概要接合部.Checked = False
                Check概要接合部.Enabled = False
                Exit Sub
            End If
            Radio接合金物計算有.BackColor = Color.FromArgb(192, 255, 255)
            Radio接合金物計算無.BackColor = Color.FromKnownColor(KnownColor.Control)
            Check概要接合部.Enabled = True
            SharedState.KanaKeisanCHK = 1
            ' The 有 branch only shows menu items and enables controls; it clears no CadData rows.
            RadioButton通り芯入力.Enabled = True

            RadioButton梁入力.Enabled = True

            表示２ToolStripMenuItem.Visible = True
            壁倍率ToolStripMenuItem.Visible = True
            Ｌ１１階中柱２階出隅柱ToolStripMenuItem.Visible = True
            通り芯全削除ToolStripMenuItem.Visible = True


            通り芯一括作成ToolStripMenuItem.Visible = True
            通芯任意一括ToolStripMenuItem.Visible = True
            通芯座標一括ToolStripMenuItem.Visible = True
            出隅柱全削除ToolStripMenuItem.Visible = True


        ElseIf Radio接合金物計算無.Checked = True Then
            Radio接合金物計算有.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio接合金物計算無.BackColor = Color.FromArgb(192, 255, 255)
            Check概要接合部.Checked = False
            Check概要接合部.Enabled = False
            SharedState.KanaKeisanCHK = 0

            ' KanaHyojiCHK is set to 3 only when calculation is turned off; the 有 branch leaves it
            ' unchanged.
            SharedState.KanaHyojiCHK = 3

            ' 梁入力 stays enabled for TaiShindanKOHO 2 and is disabled for 1; for 3 it is left
            ' alone, because OnStructureTypeChecked has already disabled it.
            If SharedState.TaiShindanKOHO = 1 Then
                RadioButton梁入力.Enabled = False
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                RadioButton梁入力.Enabled = True

            End If


            RadioButton通り芯入力.Enabled = False

            表示２ToolStripMenuItem.Visible = False
            ' When 壁倍率 is the checked menu item, 壁仕様接合 is checked before 壁倍率 is hidden.
            If 壁倍率ToolStripMenuItem.Checked = True Then
                壁仕様接合ToolStripMenuItem.Checked = True
            End If
            壁倍率ToolStripMenuItem.Visible = False
            Ｌ１１階中柱２階出隅柱ToolStripMenuItem.Visible = False
            通り芯全削除ToolStripMenuItem.Visible = False


            通り芯一括作成ToolStripMenuItem.Visible = False
            通芯任意一括ToolStripMenuItem.Visible = False
            通芯座標一括ToolStripMenuItem.Visible = False
            出隅柱全削除ToolStripMenuItem.Visible = False

            ' With Option Strict Off the Integer count is converted to Boolean, so any nonzero
            ' LineCount enters the block.
            If SharedState.LineCount Then
                a = 0
                For ii = 1 To SharedState.LineCount
                    ' Rows with type code 9 are the only rows this handler clears.
                    If SharedState.CadData(ii, 0) = 9 Then
                        a = 1
                        Exit For
                    End If
                Next
                If a = 1 Then
                    '接合部形状及び位置データーがあります。変更しますか?
                    If MessageBox.Show(Messages.oan, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.No Then


                        For ii = 1 To SharedState.LineCount
                            If SharedState.CadData(ii, 0) = 9 Then
                                For jj = 0 To 79
                                    SharedState.CadData(ii, jj) = 0
                                Next
                            End If
                        Next
                        ' Called only when rows were actually cleared.
                        ProcessCadData()
                    End If
                End If
            End If
        End If

        ' Runs for both branches, and for a nested run started from the 有 branch or from
        ' OnStructureTypeChecked.
        DrawDiagnosisSheet()

    End Sub


    ''' <summary>
    ''' JokaiChk1 is True when Radio壁位置階数 is checked and False when Radio建物階数 is checked; RefreshAll
    ''' then redraws with the new setting.
    ''' </summary>
    Private Sub 建物階数の選択(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio壁位置階数.CheckedChanged, Radio建物階数.CheckedChanged

        SharedState.HozonCHK = True

        If Radio壁位置階数.Checked = True Then
            Radio壁位置階数.BackColor = Color.FromArgb(192, 255, 255)
            Radio建物階数.BackColor = Color.FromKnownColor(KnownColor.Control)
            SharedState.JokaiChk1 = True

        ElseIf Radio建物階数.Checked = True Then
            Radio壁位置階数.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio建物階数.BackColor = Color.FromArgb(192, 255, 255)
            SharedState.JokaiChk1 = False
        End If
        RefreshAll()

    End Sub

    ''' <summary>
    ''' Stores 1, 2 or 3 in SharedState.WFloorUse to match Radio床仕様１, ２ or ３, then calls RefreshAll;
    ''' CadData is not touched.
    ''' </summary>
    Private Sub OnFloorSpecChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    Radio床仕様１.CheckedChanged, Radio床仕様２.CheckedChanged, Radio床仕様３.CheckedChanged

        SharedState.HozonCHK = True

        If Radio床仕様１.Checked = True Then
            Radio床仕様１.BackColor = Color.FromArgb(192, 255, 255)
            Radio床仕様２.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様３.BackColor = Color.FromKnownColor(KnownColor.Control)


            SharedState.WFloorUse = 1

        ElseIf Radio床仕様２.Checked = True Then
            Radio床仕様１.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様２.BackColor = Color.FromArgb(192, 255, 255)
            Radio床仕様３.BackColor = Color.FromKnownColor(KnownColor.Control)

            SharedState.WFloorUse = 2

        ElseIf Radio床仕様３.Checked = True Then
            Radio床仕様１.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様２.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio床仕様３.BackColor = Color.FromArgb(192, 255, 255)

            SharedState.WFloorUse = 3

        End If
        ' Also runs on the CheckedChanged event of the radio being unchecked, so each user change
        ' can refresh twice.
        RefreshAll()

    End Sub


End Class
End Namespace
