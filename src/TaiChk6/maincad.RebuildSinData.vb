' Part of the maincad form with four separate handlers. Floor-ratio specs and values are copied
' between ten text boxes and KankyoSettei slots 370–379. SinData is rebuilt from type-4 CadData
' rows, and each distinct coordinate within SakuzuGosa becomes one row, before ProcessCadData,
' MatchSinData and GamenSaihyoji run. Move-offset text updates ptSakuzu(0) in WorkStyle 19. The
' deterioration factor is recomputed from its labels, stored in WWWRekaTeigen, and
' CalculateWallDiagnosis is rerun.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
#Region "  床倍率値読込  "
    Private Sub LoadFloorRatioSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button特殊床倍率読込.Click
        ' The load is refused only when all ten slots are empty. If any slot has text, the empty
        ' slots still overwrite their text boxes with empty strings.
        If KankyoSettei(370) = "" And KankyoSettei(371) = "" And KankyoSettei(372) = "" And KankyoSettei(373) = "" And KankyoSettei(374) = "" And KankyoSettei(375) = "" And KankyoSettei(376) = "" And KankyoSettei(377) = "" And KankyoSettei(378) = "" And KankyoSettei(379) = "" Then
            MessageBox.Show(Messages.nsa(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If MessageBox.Show(Messages.nsb(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
            ' Slots 370–374 hold the five spec texts and 375–379 the five ratio values, in box
            ' order 1–5. Saving uses the same mapping.
            Me.Text床倍率仕様1.Text = KankyoSettei(370)
            Me.Text床倍率仕様2.Text = KankyoSettei(371)
            Me.Text床倍率仕様3.Text = KankyoSettei(372)
            Me.Text床倍率仕様4.Text = KankyoSettei(373)
            Me.Text床倍率仕様5.Text = KankyoSettei(374)

            Me.Text床倍率1.Text = KankyoSettei(375)
            Me.Text床倍率2.Text = KankyoSettei(376)
            Me.Text床倍率3.Text = KankyoSettei(377)
            Me.Text床倍率4.Text = KankyoSettei(378)
            Me.Text床倍率5.Text = KankyoSettei(379)
        End If
    End Sub
#End Region
#Region "  床倍率値書込み  "
    Private Sub SaveFloorRatioSettingsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button特殊床倍率保存.Click
        If MessageBox.Show(Messages.nrz(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
   MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
            ' Text is stored as typed, with no numeric check, so any later Val of these slots
            ' reads non-numeric text as 0.
            KankyoSettei(370) = Me.Text床倍率仕様1.Text
            KankyoSettei(371) = Me.Text床倍率仕様2.Text
            KankyoSettei(372) = Me.Text床倍率仕様3.Text
            KankyoSettei(373) = Me.Text床倍率仕様4.Text
            KankyoSettei(374) = Me.Text床倍率仕様5.Text

            KankyoSettei(375) = Me.Text床倍率1.Text
            KankyoSettei(376) = Me.Text床倍率2.Text
            KankyoSettei(377) = Me.Text床倍率3.Text
            KankyoSettei(378) = Me.Text床倍率4.Text
            KankyoSettei(379) = Me.Text床倍率5.Text
        End If
   End Sub
#End Region
#Region "  通り芯一括作成"
    Private Sub RebuildSinDataClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 通り芯一括作成ToolStripMenuItem.Click
        RebuildSinData()
    End Sub
    Private Sub RebuildSinData()
        ' The default button is No, unlike the floor-ratio prompts, so pressing Enter keeps the
        ' current SinData.
        If MessageBox.Show(Messages.nry(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then Exit Sub

        DFSinCount = 0
        SinCount = 0
        XSinCount = 0
        YSinCount = 0
        Dim cc, cj As Integer
        ' Only rows 0–100 and columns 0–18 are cleared. Rows are filled from 1, so row 0 stays
        ' zero.
        For cc = 0 To 100
            For cj = 0 To 18
                SinData(cc, cj) = 0
            Next
        Next
        ' ListBox1 serves as a scratch list of distinct coordinates. Each value is stored with
        ' 50000 added and read back with 50000 subtracted; for example, 1820 is stored as 51820
        ' and read back as 1820.
        ListBox1.Items.Clear()
        For cc = 1 To LineCount
            ' Only type-4 rows with column 20 equal to 0 and column 2 equal to column 4 take part.
            ' The shared column-2 value is the coordinate collected.
            If CadData(cc, 0) = 4 And CadData(cc, 20) = 0 And CadData(cc, 2) = CadData(cc, 4) Then
                If ListBox1.Items.Count = 0 Then
                    Dim ct As String = Val(CadData(cc, 2)) + 50000
                    ListBox1.Items.Add(ct)
                Else
                    Dim found As Boolean = False
                    For cj = 0 To ListBox1.Items.Count - 1
                        Dim cs As String = Val(ListBox1.Items(cj).ToString) - 50000
                        ' A value is skipped when any kept value lies within ±SakuzuGosa. For
                        ' example, with SakuzuGosa 5 and 1000 kept, 1003 is dropped and 1010 is
                        ' added. The first value kept wins, and near values are not averaged.
                        If Val(cs) >= Val(CadData(cc, 2)) - SakuzuGosa And Val(cs) <= Val(CadData(cc, 2)) + SakuzuGosa Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        Dim ct As String = Val(CadData(cc, 2)) + 50000
                        ListBox1.Items.Add(ct)
                    End If

                End If
            End If
        Next
        ' Each collected value becomes a row spanning −100000 to 100000 in columns 1 and 3, with
        ' the value in columns 2 and 4. Column 0 is set to 2 and column 7 to 2, and column 9 holds
        ' the 1-based index in ListBox1 order.
        For cc = 1 To ListBox1.Items.Count
            SinData(cc, 0) = 2
            SinData(cc, 1) = -100000
            SinData(cc, 3) = 100000
            SinData(cc, 2) = Val(ListBox1.Items(cc - 1).ToString) - 50000
            SinData(cc, 4) = Val(ListBox1.Items(cc - 1).ToString) - 50000
            SinData(cc, 7) = 2
            SinData(cc, 9) = cc
        Next

        ' SinCount and YSinCount must be set here, before the list is cleared, because the second
        ' pass appends after row SinCount.
        SinCount = ListBox1.Items.Count
        YSinCount = ListBox1.Items.Count
        ListBox1.Items.Clear()
        For cc = 1 To LineCount
            ' This pass mirrors the first on rows whose column 1 equals column 3, collecting the
            ' column-1 value.
            If CadData(cc, 0) = 4 And CadData(cc, 20) = 0 And CadData(cc, 1) = CadData(cc, 3) Then
                If ListBox1.Items.Count = 0 Then
                    Dim ct As String = Val(CadData(cc, 1)) + 50000
                    ListBox1.Items.Add(ct)
                Else
                    Dim found As Boolean = False
                    For cj = 0 To ListBox1.Items.Count - 1
                        Dim cs As String = Val(ListBox1.Items(cj).ToString) - 50000
                        If Val(cs) >= Val(CadData(cc, 1)) - SakuzuGosa And Val(cs) <= Val(CadData(cc, 1)) + SakuzuGosa Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then
                        Dim ct As String = Val(CadData(cc, 1)) + 50000
                        ListBox1.Items.Add(ct)
                    End If

                End If
            End If
        Next
        For cc = 1 To ListBox1.Items.Count
            ' Second-group rows start at SinCount+1, have column 0 set to 1, and carry the value
            ' in columns 1 and 3. Column 9 numbering restarts at 1, so it is unique only within
            ' each group.
            SinData(SinCount + cc, 0) = 1
            SinData(SinCount + cc, 1) = Val(ListBox1.Items(cc - 1).ToString) - 50000
            SinData(SinCount + cc, 3) = Val(ListBox1.Items(cc - 1).ToString) - 50000
            SinData(SinCount + cc, 2) = -100000
            SinData(SinCount + cc, 4) = 100000
            SinData(SinCount + cc, 7) = 2
            SinData(SinCount + cc, 9) = cc
        Next
        SinCount = SinCount + ListBox1.Items.Count
        XSinCount = ListBox1.Items.Count
        ' These three calls come only after SinData and all three counters are complete.
        ProcessCadData()


        MatchSinData()
        GamenSaihyoji()
    End Sub
#End Region
#Region "  図面回転 "
    Private Sub OnMoveOffsetTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text属性移動Ｘ.TextChanged, Text属性移動Ｙ.TextChanged
        Dim kaku As Single = 0
        ' HyojiKakudairitu 1–5 maps to 1, 1.25, 1.5, 1.75 and 2. Any other value leaves kaku at 0,
        ' so both offsets become 0.
        If HyojiKakudairitu = 1 Then kaku = 1
        If HyojiKakudairitu = 2 Then kaku = 1.25
        If HyojiKakudairitu = 3 Then kaku = 1.5
        If HyojiKakudairitu = 4 Then kaku = 1.75
        If HyojiKakudairitu = 5 Then kaku = 2
        If WorkStyle = 19 Then
            ' Int floors before the CInt conversion, and Y is negated. For example, with both
            ' texts "10", scaleFactor 2 and kaku 1.5, X is 30 and Y is −30.
            ptSakuzu(0).X = CInt(Int(Val(Text属性移動Ｘ.Text) * scaleFactor * kaku))
            ptSakuzu(0).Y = CInt(-Int(Val(Text属性移動Ｙ.Text) * scaleFactor * kaku))

            drawFlag = True
            ptEnd.X = -500000
            ptEnd.Y = -500000
        End If


    End Sub

#End Region
#Region "　　耐力壁劣化"
    Private Sub UpdateDeteriorationResult(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check劣化切捨.CheckedChanged
        ' The handler does nothing until SaisyoChk is True.
        If SaisyoChk = False Then Exit Sub
        If DeteriorationUnder10YearsRadio.Checked = True Then
            Dim kai(5) As String
            ' A total of 0 or less skips the update, which also avoids dividing by zero. The
            ' recalculation below still runs on the label's existing value.
            If Val(LabelDegradationUnderTotal.Text) > 0 Then
                If Check劣化切捨.Checked = True Then
                    ' The factor is 1 − points/total. With the box checked it is cut to two
                    ' decimals by Fix: 1 point of 3 gives 0.6667, cut to 0.66. Unchecked, it is
                    ' formatted with Messages.ieo().
                    Label劣化計算値.Text = Format(Fix((1 - Val(Label劣化点数.Text) / Val(LabelDegradationUnderTotal.Text)) * 100) / 100, Messages.ieo())
                Else
                    Label劣化計算値.Text = Format(1 - Val(Label劣化点数.Text) / Val(LabelDegradationUnderTotal.Text), Messages.ieo())
                End If

                ' Below 0.7, the breakdown label also shows the computed value. The value label is
                ' then replaced by Messages.ipc() text.
                If Val(Label劣化計算値.Text) < 0.7 Then
                    kai(0) = Messages.nrv()
                    kai(1) = Label劣化点数.Text
                    kai(2) = Messages.jdy()
                    kai(3) = LabelDegradationUnderTotal.Text
                    kai(4) = Messages.nrw()
                    kai(5) = Label劣化計算値.Text
                    Label劣化計算.Text = kai(0) & kai(1) & kai(2) & kai(3) & kai(4) & kai(5)
                    Label劣化計算値.Text = Messages.ipc()
                Else
                    kai(0) = Messages.nrv()
                    kai(1) = Label劣化点数.Text
                    kai(2) = Messages.jdy()
                    kai(3) = LabelDegradationUnderTotal.Text
                    kai(4) = Messages.nrx()
                    Label劣化計算.Text = kai(0) & kai(1) & kai(2) & kai(3) & kai(4)
                End If
            End If
        ElseIf DeteriorationOver10YearsRadio.Checked = True Then
            ' This branch repeats the under-10-years logic using LabelDegradationOrAboveTotal as
            ' the denominator.
            If Val(LabelDegradationOrAboveTotal.Text) > 0 Then
                If Check劣化切捨.Checked = True Then
                    Label劣化計算値.Text = Format(Fix((1 - Val(Label劣化点数.Text) / Val(LabelDegradationOrAboveTotal.Text)) * 100) / 100, Messages.ieo())
                Else
                    Label劣化計算値.Text = Format(1 - Val(Label劣化点数.Text) / Val(LabelDegradationOrAboveTotal.Text), Messages.ieo())
                End If

                If Val(Label劣化計算値.Text) < 0.7 Then
                    Dim kai(5) As String
                    kai(0) = Messages.nrv()
                    kai(1) = Label劣化点数.Text
                    kai(2) = Messages.jdy()
                    kai(3) = LabelDegradationOrAboveTotal.Text
                    kai(4) = Messages.nrw()
                    kai(5) = Label劣化計算値.Text
                    Label劣化計算.Text = kai(0) & kai(1) & kai(2) & kai(3) & kai(4) & kai(5)
                    Label劣化計算値.Text = Messages.ipc()
                Else
                    Dim kai(4) As String
                    kai(0) = Messages.nrv()
                    kai(1) = Label劣化点数.Text
                    kai(2) = Messages.jdy()
                    kai(3) = LabelDegradationOrAboveTotal.Text
                    kai(4) = Messages.nrx()
                    Label劣化計算.Text = kai(0) & kai(1) & kai(2) & kai(3) & kai(4)
                End If
            End If
        End If
        ' If neither radio is checked, no label changes, but the diagnosis still reruns.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' _isCalculating is True only while CalculateWallDiagnosis runs and is reset right after
        ' it returns.
        _isCalculating = True
        ' WWWRekaTeigen takes Val of the label's current text. In the below-0.7 branches that is
        ' Val of the Messages.ipc() text, not the computed factor.
        WWWRekaTeigen = Val(Label劣化計算値.Text)
        CalculateWallDiagnosis()
        _isCalculating = False
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

End Class
End Namespace
