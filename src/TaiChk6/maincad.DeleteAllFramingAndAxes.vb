' Bulk-deletes plan data for the current floor, or the grid axes, after a Yes/No confirmation. The
' four element handlers scan the shared CadData table and zero each 80-column row whose column 0
' holds the handled code and whose column 8 equals SharedState.Kaisu. They then mark the data
' changed, call ProcessCadData and redraw with GamenSaihyoji. The axis handler works on
' SharedState.SinData instead: it removes rows of one or both directions, compacts the survivors,
' renumbers them and resets the axis counts. Each completed deletion disables both undo controls.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    'コマンド－伏図編集－全階
    Private Sub ClearCode74And75Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 垂壁全削除ToolStripMenuItem.Click
        Dim Line, Col As Integer

        ' The default button is No (Button2), so pressing Enter cancels, and answering No leaves
        ' the data and the undo controls untouched.
        If MessageBox.Show(My.Resources.MSG211, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' With LineCount zero the handler returns without marking, redrawing or disabling undo, so
        ' row 0 is never inspected in that case.
        If SharedState.LineCount = 0 Then Exit Sub

        ' The bound is inclusive, so rows 0 through LineCount are checked. Matching rows are
        ' zeroed in place rather than removed, so LineCount and the positions of the other rows
        ' stay the same, and a cleared row has 0 in column 0.
        For Line = 0 To SharedState.LineCount
            ' Both conditions must hold, so rows with code 74 or 75 but another column 8 value are
            ' kept; for example, a row with column 0 = 75 and column 8 = 2 is cleared only while
            ' Kaisu is 2.
            If (SharedState.CadData(Line, 0) = 74 Or SharedState.CadData(Line, 0) = 75) And SharedState.CadData(Line, 8) = SharedState.Kaisu Then
                For Col = 0 To 79
                    SharedState.CadData(Line, Col) = 0
                Next
            End If
        Next

        ' HozonCHK becomes True even when no row matched, since the loop does not track whether
        ' anything was cleared.
        SharedState.HozonCHK = True
        ' ProcessCadData runs after the zeroing so it works from the edited table, and the redraw
        ' comes after both.
        ProcessCadData()               'パラメータ反映
        GamenSaihyoji()

        ' The menu item and the toolbar button are both switched off, so neither undo path stays
        ' available after the bulk clear.
        Me.戻るToolStripMenuItem.Enabled = False
        Me.ToolStrip戻る.Enabled = False
    End Sub
    ''' <summary>
    ''' Same flow as the handler above, but it clears only rows whose column 0 is 7 and whose column
    ''' 8 equals Kaisu.
    ''' </summary>
    Private Sub ClearCode7Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 梁全削除ToolStripMenuItem.Click
        Dim Line, Col As Integer

        If MessageBox.Show(My.Resources.MSG212, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        If SharedState.LineCount = 0 Then Exit Sub

        For Line = 0 To SharedState.LineCount
            If SharedState.CadData(Line, 0) = 7 And SharedState.CadData(Line, 8) = SharedState.Kaisu Then
                For Col = 0 To 79
                    SharedState.CadData(Line, Col) = 0
                Next
            End If
        Next

        SharedState.HozonCHK = True
        ProcessCadData()               'パラメータ反映
        GamenSaihyoji()

        Me.戻るToolStripMenuItem.Enabled = False
        Me.ToolStrip戻る.Enabled = False
    End Sub
    ''' <summary>
    ''' Same flow again, matching rows whose column 0 is 13 on the current Kaisu value.
    ''' </summary>
    Private Sub ClearCode13Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 床剛性全削除ToolStripMenuItem.Click
        Dim Line, Col As Integer

        If MessageBox.Show(My.Resources.MSG213, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        If SharedState.LineCount = 0 Then Exit Sub

        For Line = 0 To SharedState.LineCount
            If SharedState.CadData(Line, 0) = 13 And SharedState.CadData(Line, 8) = SharedState.Kaisu Then
                For Col = 0 To 79
                    SharedState.CadData(Line, Col) = 0
                Next
            End If
        Next

        SharedState.HozonCHK = True
        ProcessCadData()               'パラメータ反映
        GamenSaihyoji()

        Me.戻るToolStripMenuItem.Enabled = False
        Me.ToolStrip戻る.Enabled = False
    End Sub
    ''' <summary>
    ''' Same flow again, matching rows whose column 0 is 12 on the current Kaisu value.
    ''' </summary>
    Private Sub ClearCode12Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 火打全削除ToolStripMenuItem.Click
        Dim Line, Col As Integer

        If MessageBox.Show(My.Resources.MSG214, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        If SharedState.LineCount = 0 Then Exit Sub

        For Line = 0 To SharedState.LineCount
            If SharedState.CadData(Line, 0) = 12 And SharedState.CadData(Line, 8) = SharedState.Kaisu Then
                For Col = 0 To 79
                    SharedState.CadData(Line, Col) = 0
                Next
            End If
        Next

        SharedState.HozonCHK = True
        ProcessCadData()               'パラメータ反映
        GamenSaihyoji()

        Me.戻るToolStripMenuItem.Enabled = False
        Me.ToolStrip戻る.Enabled = False
    End Sub
    ''' <summary>
    ''' Tag 1 is guarded by YSinCount and deletes rows with column 0 = 2; Tag 2 is guarded by
    ''' XSinCount and deletes rows with column 0 = 1; Tag 3 clears every axis row. Unlike the
    ''' element handlers, none of these branches calls ProcessCadData.
    ''' </summary>
    Private Sub ClearSinDataByMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ｘ方向Ｙ軸通り芯全削除ToolStripMenuItem.Click, Ｙ方向Ｘ軸通り芯全削除ToolStripMenuItem.Click, 両方向通り芯全削除ToolStripMenuItem.Click
        Dim Line, Col, idx As Integer
        ' Scratch buffer for compaction; only columns 0 to 18 and rows 1 to idx are written.
        Dim tempSinData(1000, 29) As Object

        ' Each handled menu item's Tag must be 1, 2 or 3. Any other value matches no case,
        ' so nothing is deleted and only the undo items are disabled below.
        Select Case sender.Tag
            Case 1
                If MessageBox.Show(My.Resources.MSG215, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' When YSinCount is already 0 the handler returns here, skipping the modified
                ' flag, the redraw and the undo disabling at the end.
                If SharedState.YSinCount = 0 Then
                    Exit Sub
                Else
                    SharedState.YSinCount = 0
                    ' Rows are numbered from 1, so row 0 is never examined or copied, and each
                    ' deleted row gets 0 in column 0 so the compaction pass below drops it.
                    For Line = 1 To SharedState.SinCount
                        If SharedState.SinData(Line, 0) = 2 Then
                            For Col = 0 To 18
                                SharedState.SinData(Line, Col) = 0
                            Next
                        End If
                    Next
                    ' idx counts survivors and is also their new row number, so surviving rows
                    ' keep their relative order; for example, rows with column 0 = 1, 2, 1 become
                    ' temp rows 1 and 2, both direction 1.
                    idx = 0
                    For Line = 1 To SharedState.SinCount
                        If SharedState.SinData(Line, 0) <> 0 Then
                            idx += 1
                            For Col = 0 To 18
                                tempSinData(idx, Col) = SharedState.SinData(Line, Col)
                            Next
                        End If
                    Next
                    ' Rows 0 to 100, columns 0 to 18, are wiped before copying back, so no stale
                    ' row remains past the new count.
                    For Line = 0 To 100
                        For Col = 0 To 18
                            SharedState.SinData(Line, Col) = 0
                        Next
                    Next
                    ' Counts are rebuilt from scratch only when rows survive. Column 9 is
                    ' rewritten as a 1-based sequence within each direction; continuing the
                    ' example, the two direction-1 rows get 1 and 2 and XSinCount ends at 2.
                    If idx <> 0 Then
                        SharedState.XSinCount = 0
                        SharedState.YSinCount = 0
                        For Line = 1 To idx
                            For Col = 0 To 18
                                SharedState.SinData(Line, Col) = tempSinData(Line, Col)
                            Next
                            If SharedState.SinData(Line, 0) = 1 Then
                                SharedState.XSinCount = SharedState.XSinCount + 1
                                SharedState.SinData(Line, 9) = SharedState.XSinCount
                            ElseIf SharedState.SinData(Line, 0) = 2 Then
                                SharedState.YSinCount = SharedState.YSinCount + 1
                                SharedState.SinData(Line, 9) = SharedState.YSinCount
                            End If
                        Next
                    End If
                    ' SinCount and DFSinCount are both set to the survivor count, so with no
                    ' survivors both become 0.
                    SharedState.SinCount = idx
                    SharedState.DFSinCount = SharedState.SinCount
                End If

                SharedState.HozonCHK = True
                GamenSaihyoji()
            Case 2
                If MessageBox.Show(My.Resources.MSG216, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' Mirrors the Tag 1 branch with the directions swapped: it is guarded by
                ' XSinCount, removes rows whose column 0 is 1, then compacts and renumbers the
                ' remaining direction-2 rows the same way.
                If SharedState.XSinCount = 0 Then
                    Exit Sub
                Else
                    SharedState.XSinCount = 0

                    ' X 方向の芯を0に
                    For Line = 1 To SharedState.SinCount
                        If SharedState.SinData(Line, 0) = 1 Then
                            For Col = 0 To 18
                                SharedState.SinData(Line, Col) = 0
                            Next
                        End If
                    Next

                    ' データを配列に移動
                    idx = 0
                    For Line = 1 To SharedState.SinCount
                        If SharedState.SinData(Line, 0) <> 0 Then
                            idx += 1
                            For Col = 0 To 18
                                tempSinData(idx, Col) = SharedState.SinData(Line, Col)
                            Next
                        End If
                    Next

                    For Line = 0 To 100
                        For Col = 0 To 18
                            SharedState.SinData(Line, Col) = 0
                        Next
                    Next

                    If idx <> 0 Then
                        SharedState.XSinCount = 0
                        SharedState.YSinCount = 0

                        For Line = 1 To idx
                            For Col = 0 To 18
                                SharedState.SinData(Line, Col) = tempSinData(Line, Col)
                            Next
                            If SharedState.SinData(Line, 0) = 1 Then
                                SharedState.XSinCount = SharedState.XSinCount + 1
                                SharedState.SinData(Line, 9) = SharedState.XSinCount
                            ElseIf SharedState.SinData(Line, 0) = 2 Then
                                SharedState.YSinCount = SharedState.YSinCount + 1
                                SharedState.SinData(Line, 9) = SharedState.YSinCount
                            End If
                        Next
                    End If
                    SharedState.SinCount = idx
                    SharedState.DFSinCount = SharedState.SinCount
                End If

                SharedState.HozonCHK = True
                GamenSaihyoji()
            Case 3
                If MessageBox.Show(My.Resources.MSG217, My.Resources.MSG2, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

                ' Returns only when both counts are zero; if either is nonzero, everything is
                ' cleared regardless of SinCount.
                If SharedState.YSinCount = 0 And SharedState.XSinCount = 0 Then
                    Exit Sub
                End If

                ' All four counters are reset directly instead of being recomputed, since no axis
                ' rows remain after the clear below.
                SharedState.YSinCount = 0
                SharedState.XSinCount = 0        'Ⅹ方向の通り芯数
                SharedState.SinCount = 0
                SharedState.DFSinCount = 0
                '-----2012/11/15-----
                For Line = 1 To 100
                    ' This loop starts at row 1, so row 0 of SinData is left as it was, unlike the
                    ' row 0 to 100 wipe in the other branches.
                    For Col = 0 To 18
                        SharedState.SinData(Line, Col) = 0
                    Next
                Next
                '-----2012/11/15-----
                SharedState.HozonCHK = True
                GamenSaihyoji()
        End Select
        戻るToolStripMenuItem.Enabled = False   'メニューの戻る使用不可
        ' Reached after any branch that ran to its end; every Exit Sub above skips both of these
        ' lines.
        ToolStrip戻る.Enabled = False     'ﾂｰﾙﾊﾞｰの戻る使用不可
    End Sub
End Class
End Namespace
