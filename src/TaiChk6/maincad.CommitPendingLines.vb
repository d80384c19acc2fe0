' Pending lines held in SavedCadData (rows 1 to _pendingLineCount, 80 columns each) are either
' appended after the last used row of SharedState.CadData or discarded. Both paths zero those
' rows, clear the drawing and move/copy flags, set status text from WorkStyle and
' WorkSentakuSyile, reset the pending count and redraw.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    '黒板の処理（追加）（A)
    Private Sub CommitPendingLines()
        Dim i, j As Integer
        '配列データをCADデータへ書き込み
        For i = 1 To _pendingLineCount
            For j = 0 To 79
                ' Rows are placed after the current LineCount, so LineCount must keep its old
                ' value until the copy ends; with LineCount 10 and three pending rows, rows 11 to
                ' 13 are filled and LineCount then becomes 13.
                SharedState.CadData(SharedState.LineCount + i, j) = SavedCadData(i, j)
                SavedCadData(i, j) = 0
            Next j
        Next i
        SharedState.drawFlag = False
        SharedState.MoveCopyChk = False


        '戻る種類設定
        If SharedState.WorkStyle = 4 Then
            ' Selection styles 0 and 6 share one message under both work styles 4 and 5; any other
            ' work style leaves the status text unchanged.
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                ToolStripStatusLabel1.Text = Messages.ohq
            Else
                ToolStripStatusLabel1.Text = Messages.ohr
            End If
        ElseIf SharedState.WorkStyle = 5 Then
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                ToolStripStatusLabel1.Text = Messages.ohq
            Else
                ToolStripStatusLabel1.Text = Messages.ohs
            End If
        End If

        SharedState.EriaSerchChk = False

        '行カウントデータ新規対応
        SharedState.LineCount = SharedState.LineCount + _pendingLineCount

        '配列行数リセット
        _pendingLineCount = 0

        GamenSaihyoji()

    End Sub


    '黒板の処理（追加）（A)
    Private Sub ClearPendingLines()
        Dim i, j As Integer
        ' This is the same loop as the commit path but without copying, so the pending rows are
        ' dropped and LineCount stays as it was.
        For i = 1 To _pendingLineCount
            For j = 0 To 79
                SavedCadData(i, j) = 0
            Next j
        Next i
        SharedState.drawFlag = False
        SharedState.MoveCopyChk = False


        '戻る種類設定
        If SharedState.WorkStyle = 4 Then
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                ToolStripStatusLabel1.Text = Messages.ohq
            Else
                ToolStripStatusLabel1.Text = Messages.ohr
            End If
        ElseIf SharedState.WorkStyle = 5 Then
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                ToolStripStatusLabel1.Text = Messages.ohq
            Else
                ToolStripStatusLabel1.Text = Messages.ohs
            End If
        End If

        SharedState.EriaSerchChk = False

        '配列行数リセット
        _pendingLineCount = 0


        GamenSaihyoji()

    End Sub

End Class
End Namespace
