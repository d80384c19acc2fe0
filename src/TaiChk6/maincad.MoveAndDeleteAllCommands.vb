' Menu handlers on the main CAD form that move the drawing's origin, undo such a move, and clear
' whole kinds of entities from the CadData table. Several handlers serve two or three menu items.
' They branch on a property of the sender that CallByName reads by the name Messages.ilo()
' returns. The move handlers put a shift into GentenIDOX and GentenIDOY and call GentenIDOALL; the
' undo handler negates those same two fields and calls it again, so only the most recent shift can
' be reversed. The delete handlers zero matching rows, set HozonCHK, call ProcessCadData, then
' redraw with GamenSaihyoji.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the text ToolStripStatusLabel1 showed just before StartDxfMove replaced it with its
    ''' prompt; StartDxfMove is the only code in this file that writes it.
    ''' </summary>
    Private _previousStatusText As String
    ''' <summary>
    ''' Holds the earlier text of ToolStripStatusLabel2, saved by StartDxfMove alongside
    ''' _previousStatusText.
    ''' </summary>
    Private _savedStatusText2 As String

#Region "ツールストリップ・構造種別"

    ''' <summary>
    ''' Opens zokuseihensyu1 with Show, which does not block, so the menus, panels, ToolStrip1 and
    ''' main_bord are first disabled by hand. The branch value comes from the sender; 1 and 2 differ
    ''' only in GenTenIDO_AllCHK, True for 1 and False for 2. Any other value opens nothing and
    ''' leaves every control enabled, yet the 戻る controls at the end are still disabled.
    ''' </summary>
    Private Sub OpenAttributeEditor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全ＤＡＴＡToolStripMenuItem.Click, 表示階ToolStripMenuItem.Click
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            Case 1
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                ' Processes pending window messages so the disabled menus repaint before the
                ' remaining controls are switched off and the editor opens.
                Application.DoEvents()
                Panel入力状態.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip1.Enabled = False
                main_bord.Enabled = False
                GenTenSousaCHK = False
                GenTenIDO_AllCHK = True
                ' The editor is shown with FromZokuseiHensyu1 at 1, GenTenSousaCHK off, and
                ' GenTenSousaX and GenTenSousaY both zero.
                FromZokuseiHensyu1 = 1
                GenTenSousaX = 0
                GenTenSousaY = 0
                zokuseihensyu1.Show()

            Case 2
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                Application.DoEvents()
                Panel入力状態.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip1.Enabled = False
                main_bord.Enabled = False
                GenTenSousaCHK = False
                ' The only difference from case 1: GenTenIDO_AllCHK is False here.
                GenTenIDO_AllCHK = False
                FromZokuseiHensyu1 = 1
                GenTenSousaX = 0
                GenTenSousaY = 0
                zokuseihensyu1.Show()

        End Select

        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False

    End Sub

    ''' <summary>
    ''' Sets DxfMoveChk and clears drawFlag instead of opening a form, after disabling most menus
    ''' and a chosen set of ToolStrip buttons; unlike OpenAttributeEditor it leaves the Help menu
    ''' and the rest of ToolStrip1 usable. As there, sender value 1 sets GenTenIDO_AllCHK True and 2
    ''' sets it False, and nothing else differs between the two cases.
    ''' </summary>
    Private Sub StartDxfMove(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全ＤＡＴＡ２ToolStripMenuItem.Click, 表示階２ToolStripMenuItem.Click
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            Case 1
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip新規作成.Enabled = False
                ToolStrip開く.Enabled = False
                ToolStrip保存.Enabled = False
                ToolStrip印刷.Enabled = False
                ToolStrip概要.Enabled = False
                ToolStrip計算結果.Enabled = False
                ToolStripＸ方向軸組.Enabled = False
                YAxisFrameButton.Enabled = False
                ToolStrip斜め軸組.Enabled = False
                GenTenSousaCHK = False
                GenTenIDO_AllCHK = True
                DxfMoveChk = True
                drawFlag = False
                ' Both status texts are saved before the prompts are written; in the reverse order
                ' the fields would keep the prompts instead of the earlier text.
                _previousStatusText = ToolStripStatusLabel1.Text
                _savedStatusText2 = ToolStripStatusLabel2.Text
                ToolStripStatusLabel1.Text = Messages.ope()
                ToolStripStatusLabel2.Text = Messages.opf()
            Case 2
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip新規作成.Enabled = False
                ToolStrip開く.Enabled = False
                ToolStrip保存.Enabled = False
                ToolStrip印刷.Enabled = False
                ToolStrip概要.Enabled = False
                ToolStrip計算結果.Enabled = False
                ToolStripＸ方向軸組.Enabled = False
                YAxisFrameButton.Enabled = False
                ToolStrip斜め軸組.Enabled = False
                GenTenSousaCHK = False
                GenTenIDO_AllCHK = False
                DxfMoveChk = True
                drawFlag = False
                _previousStatusText = ToolStripStatusLabel1.Text
                _savedStatusText2 = ToolStripStatusLabel2.Text
                ToolStripStatusLabel1.Text = Messages.ope()
                ToolStripStatusLabel2.Text = Messages.opf()
        End Select
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Shifts the whole drawing so the middle of its extent lands near the origin, snapped to steps
    ''' of GRID * 2. The middle on each axis is the average of index 1 of the two MaxWidth arrays
    ''' for that axis. The question defaults to No, so Enter leaves the drawing unmoved.
    ''' </summary>
    Private Sub ShiftDrawingToCenter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 原点自動移動するToolStripMenuItem.Click
        Dim X方向中心, Y方向中心 As Single
        Dim Result As DialogResult

        X方向中心 = 0
        Y方向中心 = 0

        Result = System.Windows.Forms.MessageBox.Show(Messages.oox(), Messages.ooy(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        ' Example: MaxWidthX1(1) = -200 and MaxWidthX2(1) = 1260 give a centre of (1260 + -200) /
        ' 2 = 530.
        X方向中心 = (MaxWidthX2(1) + MaxWidthX1(1)) / 2
        Y方向中心 = (MaxWidthY2(1) + MaxWidthY1(1)) / 2

        ' With both centres within one step of zero there is nothing to move, so the user is told
        ' and the method returns before GentenIDOX or GentenIDOY change.
        If Math.Abs(X方向中心) < GRID * 2 And Math.Abs(Y方向中心) < GRID * 2 Then
            MessageBox.Show(Messages.ooz() & GRID * 2 & Messages.opa & Messages.ilx & Messages.opb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' When only one axis is within the step, the user is told which one and the method goes
        ' on; that axis keeps a shift of zero below.
        If Math.Abs(X方向中心) < GRID * 2 Then
            MessageBox.Show(Messages.opc & GRID * 2 & Messages.opa & Messages.ilx & Messages.opb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Math.Abs(Y方向中心) < GRID * 2 Then
            MessageBox.Show(Messages.opd & GRID * 2 & Messages.opa & Messages.ilx & Messages.opb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Reset first so an axis that is not shifted contributes zero rather than the value left
        ' by an earlier move.
        GentenIDOX = 0
        GentenIDOY = 0

        ' Rounds the centre to the nearest multiple of GRID * 2, halves away from zero, and
        ' negates it. Example with GRID = 100 and centre 530: 530 / 200 = 2.65, plus 0.5 is 3.15,
        ' Fix gives 3, times -200 gives -600. A centre of -530 gives -3.15, Fix -3, so +600. The
        ' sign-dependent 0.5 is needed because Fix truncates toward zero.
        If Math.Abs(X方向中心) >= GRID * 2 Then
            If X方向中心 < 0.0# Then
                GentenIDOX = Fix((X方向中心 / (GRID * 2)) - 0.5) * (-GRID * 2)
            Else
                GentenIDOX = Fix((X方向中心 / (GRID * 2)) + 0.5) * (-GRID * 2)
            End If
        End If
        If Math.Abs(Y方向中心) >= GRID * 2 Then
            If Y方向中心 < 0.0# Then
                GentenIDOY = Fix((Y方向中心 / (GRID * 2)) - 0.5) * (-GRID * 2)
            Else
                GentenIDOY = Fix((Y方向中心 / (GRID * 2)) + 0.5) * (-GRID * 2)
            End If
        End If
        HozonCHK = True
        ' Case 12 of UndoOffsetMove sets this same value before calling GentenIDOALL to reverse
        ' the shift.
        GenTenIDO_AllCHK = True
        ' GentenIDOX and GentenIDOY keep this shift after the call; UndoOffsetMove negates them
        ' and calls GentenIDOALL again.
        GentenIDOALL()
        GamenSaihyoji()
        前に戻す３ToolStripMenuItem.Enabled = True
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses the last origin shift by negating GentenIDOX and GentenIDOY and running
    ''' GentenIDOALL and GamenSaihyoji again. The branch is the sender's property value, 10, 11 or
    ''' 12; any other value only disables the 戻る controls. Since one pair of offsets is kept, it
    ''' reverses whichever shift set them last, and a second negation would reapply that shift.
    ''' </summary>
    Private Sub UndoOffsetMove(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoTwoMenu.Click, 前に戻す３ToolStripMenuItem.Click, 前に戻すToolStripMenuItem.Click
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            ' Each case disables its own undo item afterwards, so the same negation is not offered
            ' twice.
            Case 10
                '第一原点自動移動　 
                '座標減算
                GentenIDOX = -GentenIDOX
                GentenIDOY = -GentenIDOY
                ' GentenIDOALL runs with whatever GenTenIDO_AllCHK holds now. This case does
                ' not set it.
                GentenIDOALL()
                GamenSaihyoji()
                前に戻すToolStripMenuItem.Enabled = False
            Case 11
                '通り芯自動原点移動
                '座標減算
                GentenIDOX = -GentenIDOX
                GentenIDOY = -GentenIDOY
                GentenIDOALL()
                GamenSaihyoji()
                UndoTwoMenu.Enabled = False
            Case 12
                'First原点自動移動
                '座標減算
                GentenIDOX = -GentenIDOX
                GentenIDOY = -GentenIDOY
                ' Set to True as ShiftDrawingToCenter sets it; that method enables
                ' 前に戻す３ToolStripMenuItem, the item this case disables.
                GenTenIDO_AllCHK = True
                GentenIDOALL()
                GamenSaihyoji()
                前に戻す３ToolStripMenuItem.Enabled = False

        End Select
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears every CadData row whose column 0 is 1 and whose column 8 equals Kaisu. A row spans
    ''' columns 0 to 79 and all are set to 0, so its column 0 becomes 0 and no delete filter in this
    ''' file matches it again. Example: with Kaisu = 2, rows with column 0 of 1, 4, 1 and column 8
    ''' of 2, 2, 1 lose only the first row.
    ''' </summary>
    Private Sub DeleteAllCadEntities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 補助線全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        ' No is the default button; answering No returns before ProcessCadData, the redraw or the
        ' 戻る controls are touched.
        Result = MessageBox.Show(Messages.oow(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        ' With LineCount at 0 the method leaves after the question, with no processing, redraw or
        ' 戻る change.
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 1 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        ' HozonCHK is set and ProcessCadData runs before GamenSaihyoji, so the redraw sees the
        ' processed table; every delete handler here keeps this order.
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Same pattern as DeleteAllCadEntities for rows whose column 0 is 2, and it also unchecks
    ''' CheckＤＦ床面積.
    ''' </summary>
    Private Sub DeleteType2Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 四角床全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.oov(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 2 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        ' The box is cleared even when no row matched.
        CheckＤＦ床面積.Checked = False
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Same pattern for rows whose column 0 is 5, also unchecking CheckＤＦ床面積.
    ''' </summary>
    Private Sub DeleteType5Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 三角床全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.oou(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 5 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        CheckＤＦ床面積.Checked = False
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False

    End Sub

    ''' <summary>
    ''' Same pattern for rows whose column 0 is 10; with 2 and 5, these are the only deletions here
    ''' that uncheck CheckＤＦ床面積.
    ''' </summary>
    Private Sub DeleteType10Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小屋裏物置全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.oot(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 10 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        CheckＤＦ床面積.Checked = False
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Same pattern for rows whose column 0 is 11, with no check box change.
    ''' </summary>
    Private Sub DeleteType11Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 部屋線消去全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.oos(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 11 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears every kind 4 row on the current Kaisu value whatever column 12 holds, so it also
    ''' removes the rows DeleteSlantedWalls would.
    ''' </summary>
    Private Sub DeleteType4Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 耐力壁全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.oor(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If (CadData(K, 0) = 4 And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Works like DeleteType4Entities with an extra test on column 12. Example: two kind 4 rows on
    ''' this Kaisu value with column 12 of 1 and 3; only the second is cleared.
    ''' </summary>
    Private Sub DeleteSlantedWalls(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 斜め壁削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        ' The question is the item's own caption; no message of its own is known.
        Result = MessageBox.Show(斜め壁削除ToolStripMenuItem.Text, Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            ' Slanted walls are the bearing walls whose direction (column 12) is 3 or 4.
            If (CadData(K, 0) = 4 And CadData(K, 8) = Kaisu And (CadData(K, 12) = 3 Or CadData(K, 12) = 4)) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' One pass clears rows whose column 0 is 200 or 201, each still limited to the current Kaisu
    ''' value.
    ''' </summary>
    Private Sub DeleteType200And201Entities(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 制震金全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Result = MessageBox.Show(Messages.ooq(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Result = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        If LineCount = 0 Then Exit Sub
        For K = 0 To LineCount
            If ((CadData(K, 0) = 200 Or CadData(K, 0) = 201) And CadData(K, 8) = Kaisu) Then
                For m = 0 To 79
                    CadData(K, m) = 0
                Next m
            End If
        Next K
        HozonCHK = True
        ProcessCadData()
        GamenSaihyoji() '再表示
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Serves three menu items and branches on the sender's property value: 1 clears kind 6, 2
    ''' clears kind 8, 3 clears kind 9, each after its own question. Any other value asks nothing
    ''' and only disables the 戻る controls.
    ''' </summary>
    Private Sub DeleteEntitiesByChosenGroup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 通し柱全削除ToolStripMenuItem.Click, 出隅柱全削除ToolStripMenuItem.Click, 単柱全削除ToolStripMenuItem.Click
        Dim Result As DialogResult
        Dim K As Integer
        Dim m As Integer

        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            Case 1
                Result = MessageBox.Show(Messages.oon(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If Result = System.Windows.Forms.DialogResult.No Then
                    Return
                End If
                ' The LineCount test follows the question in each case, so an empty table still
                ' prompts.
                If LineCount = 0 Then Exit Sub
                For K = 0 To LineCount
                    If (CadData(K, 0) = 6 And CadData(K, 8) = Kaisu) Then
                        For m = 0 To 79
                            CadData(K, m) = 0
                        Next m
                    End If
                Next K
                HozonCHK = True
                ProcessCadData()
                GamenSaihyoji() '再表示
            Case 2
                Result = MessageBox.Show(Messages.ooo(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If Result = System.Windows.Forms.DialogResult.No Then
                    Return
                End If
                If LineCount = 0 Then Exit Sub
                For K = 0 To LineCount
                    ' Kind 8, the through column, is drawn and picked on every floor, so it is
                    ' cleared on every floor. Every other kind is limited to the current floor.
                    If (CadData(K, 0) = 8) Then
                        For m = 0 To 79
                            CadData(K, m) = 0
                        Next m
                    End If
                Next K
                ' As in the other cases, HozonCHK is set and the table processed before the
                ' redraw.
                HozonCHK = True
                ProcessCadData()
                GamenSaihyoji() '再表示
            Case 3
                Result = MessageBox.Show(Messages.oop(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If Result = System.Windows.Forms.DialogResult.No Then
                    Return
                End If
                If LineCount = 0 Then Exit Sub
                For K = 0 To LineCount
                    If (CadData(K, 0) = 9 And CadData(K, 8) = Kaisu) Then
                        For m = 0 To 79
                            CadData(K, m) = 0
                        Next m
                    End If
                Next K
                HozonCHK = True
                ProcessCadData()
                GamenSaihyoji() '再表示

        End Select
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub
#End Region

End Class
End Namespace
