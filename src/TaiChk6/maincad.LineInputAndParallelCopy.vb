' Stores a just-drawn line in the current row of the shared CAD table and switches the drawing
' form in and out of parallel-copy mode. NormalizeLineCoordinates writes the start and end points,
' snapped to 0.1, into columns 1 to 4 of row LineCount in a fixed endpoint order.
' ConfirmAndClearShortLine reads those same columns and may wipe the row and redraw. Both toggle
' routines share the ParallelCopyChk flag. While it is False they lock controls, set HiutiChk and
' show OffsetBord; otherwise they reset the flag, select RadioButton選択 and close OffsetBord.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "グローバル変数定義"

    ''' <summary>
    ''' X of the line's end point, held as Object, so comparisons and Int arithmetic on it are
    ''' late-bound under Option Strict Off.
    ''' </summary>
    Dim XEnd As Object

    ''' <summary>
    ''' Y of the end point, used the same way as XEnd.
    ''' </summary>
    Dim YEnd As Object
#End Region

    ''' <summary>
    ''' Asks whether to keep a line whose X or Y extent is nonzero but under 100, and on No clears
    ''' the row and redraws; a line is left alone without a prompt only when each extent is either
    ''' zero or at least 100.
    ''' </summary>
    Sub ConfirmAndClearShortLine()

        '描画直後に描画したデータを削除

        Dim cc As Integer
        Dim ty As Integer

        ty = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0)

        ' The X extent is tested first: for (10,0)-(60,500) the X difference of 50 picks cc=1 and
        ' the X message even though Y is long, while a vertical line with equal X falls through to
        ' the Y test.
        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <> StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) And Math.Abs(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3)) < 100) Then
            cc = 1
        ElseIf (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <> StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) And Math.Abs(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4)) < 100) Then
            cc = 2
        Else
            ' Neither extent is short, so the prompt and the clearing are both skipped.
            GoTo jhjienfie
        End If

        If cc = 1 Then
            ' Any answer other than No returns and keeps the line as drawn; Yes is the default
            ' button.
            If MessageBox.Show(StructuralCalc.Messages.onc, StructuralCalc.Messages.ilu, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.No Then
                Return
            End If
        ElseIf cc = 2 Then
            If MessageBox.Show(StructuralCalc.Messages.ond, StructuralCalc.Messages.ilu, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.No Then
                Return
            End If
        End If

        Dim i As Integer

        ' Zeroes all 80 columns of the row, not only the coordinates, so the value in column 0 and
        ' every other attribute of the line are discarded too.
        For i = 0 To 79

            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, i) = 0

        Next i

        'ここまで

        ProcessCadData()

        GamenSaihyoji()

        '描画直後に描画したデータを削除ここまで

jhjienfie:

    End Sub
    ''' <summary>
    ''' Stores the endpoints as (x1, y1, x2, y2) in columns 1 to 4. Each value is rounded with
    ''' Int(v*10+0.1)/10 to one decimal; for example, 12.34 gives Int(123.5)/10 = 12.3, and the +0.1
    ''' turns a float like 11.9999999 into 12 instead of 11.9.
    ''' </summary>
    Sub NormalizeLineCoordinates()

        '＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠
        'ここから下は非表示地点選択部分　★start★

        If (Int(YStart * 10) / 10) = (Int(YEnd * 10) / 10) Then

            ' Treated as horizontal when both Y values agree after truncation to 0.1. Both stored
            ' Y values then come from YStart, which flattens a slight slope, and the smaller X is
            ' stored first.
            If XStart < XEnd Then

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YStart * 10 + 0.1) / 10)

            Else

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YStart * 10 + 0.1) / 10)

            End If

        ElseIf (Int(XStart * 10) / 10) = (Int(XEnd * 10) / 10) Then

            ' Vertical case, with equal X at 0.1: both stored X values come from XStart and the
            ' smaller Y goes first.
            If YStart < YEnd Then

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YEnd * 10 + 0.1) / 10)

            Else

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YStart * 10 + 0.1) / 10)

            End If

        Else

            ' For a sloped line the dominant axis decides the order. (0,0)-(5,2) has |dx| of 5, at
            ' least |dy| of 2, so it is sorted by X. Start (0,5), end (2,0) has the larger |dy|,
            ' so it is sorted by Y and stored as (2,0)-(0,5). Each endpoint keeps its own X and Y
            ' when swapped.
            If Math.Abs(XStart - XEnd) >= Math.Abs(YStart - YEnd) Then

                If XStart < XEnd Then

                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XStart * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YStart * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XEnd * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YEnd * 10 + 0.1) / 10)

                Else

                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XEnd * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YEnd * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XStart * 10 + 0.1) / 10)
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YStart * 10 + 0.1) / 10)

                End If

            ElseIf YStart < YEnd Then

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YEnd * 10 + 0.1) / 10)

            Else

                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = (Int(XEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = (Int(YEnd * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) = (Int(XStart * 10 + 0.1) / 10)
                StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) = (Int(YStart * 10 + 0.1) / 10)

            End If

        End If

        '★end★＠＠＠＠＠＠＠＠＠＠＠＠＠＠＠

    End Sub
    ''' <summary>
    ''' With ParallelCopyChk False, locks the form through DisableControls, sets HiutiChk to 2 and
    ''' shows OffsetBord; otherwise it resets the flag and returns to selection mode.
    ''' </summary>
    Private Sub ToggleParallelCopyMode()

        If StructuralCalc.SharedState.ParallelCopyChk = False Then   '平行複写じゃない時

            DisableControls()

            StructuralCalc.SharedState.HiutiChk = 2

            My.Forms.OffsetBord.Show()

        Else

            ' Lets pending window messages be handled before the controls change state and
            ' OffsetBord closes.
            System.Windows.Forms.Application.DoEvents()

            '選択するモードに移行

            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            ' Resetting the flag sends the next call back into the first branch, which reopens
            ' OffsetBord.
            StructuralCalc.SharedState.ParallelCopyChk = False

            RadioButton選択.Checked = True

            My.Forms.OffsetBord.Close()

        End If

    End Sub
    ''' <summary>
    ''' Same toggle as ToggleParallelCopyMode, except that it disables the menu items itself instead
    ''' of calling DisableControls, posts message onb in the status bar, and sets HiutiChk to 3
    ''' rather than 2.
    ''' </summary>
    Private Sub ToggleParallelCopyStatus()

        If StructuralCalc.SharedState.ParallelCopyChk = False Then   '平行複写じゃない時

            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False

            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            ToolStripStatusLabel1.Text = StructuralCalc.Messages.onb()
            StructuralCalc.SharedState.HiutiChk = 3

            My.Forms.OffsetBord.Show()

        Else

            System.Windows.Forms.Application.DoEvents()

            '選択するモードに移行

            Panel入力状態.Enabled = True
            ' The return branch re-enables the group boxes, tool strip and main_bord that the
            ' first branch disabled.
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            ' Clearing the flag here sends the next call back into the first branch.
            StructuralCalc.SharedState.ParallelCopyChk = False

            RadioButton選択.Checked = True

            My.Forms.OffsetBord.Close()

        End If

    End Sub

End Class
End Namespace
