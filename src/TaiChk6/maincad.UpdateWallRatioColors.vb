Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Responds to a change in any of the twelve wall-ratio area fields, three floors by four
    ''' sides. It copies the edited value into the shared SharedState.MaxKaberituMenseki table and
    ''' tints that field against its label. It then rebuilds the CheckＤＦ壁率比面積 state from the fields
    ''' of the floors in use. The sender's Tag alone decides which field is stored, so each field's
    ''' Tag must match its branch below. SharedState.KaberituSiyoChk switches the whole handler off,
    ''' and SharedState.Kaidate limits which floors the checkbox pass reads.
    ''' </summary>
    Private Sub UpdateWallRatioColors(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Numeric１階壁率面積上.ValueChanged, Numeric１階壁率面積下.ValueChanged, Numeric１階壁率面積左.ValueChanged, Numeric１階壁率面積右.ValueChanged, Numeric２階壁率面積上.ValueChanged, Numeric２階壁率面積下.ValueChanged, Numeric２階壁率面積左.ValueChanged, Numeric２階壁率面積右.ValueChanged, Numeric３階壁率面積上.ValueChanged, Numeric３階壁率面積下.ValueChanged, Numeric３階壁率面積左.ValueChanged, Numeric３階壁率面積右.ValueChanged
        ' While this flag is set, edits are not stored, highlighted or counted toward the override
        ' checkbox.
        If SharedState.KaberituSiyoChk Then Exit Sub

        ' Tags 1 to 12 run floor by floor, each floor in the order up, down, left, right; e.g. tag
        ' 6 is floor 2, down. Any other tag stores nothing, but the checkbox below is still
        ' recomputed.
        Dim dum As Object = sender.Tag()

        ' The table row is the floor number, and the column is left 0, right 1, down 2, up 3,
        ' which is not the tag order. For example, tag 7 (floor 2, left) writes
        ' MaxKaberituMenseki(2, 0). Row 0 is never written here.
        If dum = 1 Then
            '１階上
            SharedState.MaxKaberituMenseki(1, 3) = Numeric１階壁率面積上.Value
            ' Val reads only the leading number of the label text, so a label of "3.20" matches a
            ' value of 3.2. An empty or non-numeric label reads as 0, so it matches only a zero
            ' value and tints every other value cyan.
            If Val(Numeric１階壁率面積上.Value) <> Val(Label１階壁率面積上.Text) Then
                ' The cyan background marks a value that differs from the calculated figure in the
                ' matching label; white means they agree.
                Numeric１階壁率面積上.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric１階壁率面積上.BackColor = Color.White
            End If
        ElseIf dum = 2 Then
            '１階下
            SharedState.MaxKaberituMenseki(1, 2) = Numeric１階壁率面積下.Value
            If Val(Numeric１階壁率面積下.Value) <> Val(Label１階壁率面積下.Text) Then
                Numeric１階壁率面積下.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric１階壁率面積下.BackColor = Color.White
            End If
        ElseIf dum = 3 Then
            '１階左
            SharedState.MaxKaberituMenseki(1, 0) = Numeric１階壁率面積左.Value
            If Val(Numeric１階壁率面積左.Value) <> Val(Label１階壁率面積左.Text) Then
                Numeric１階壁率面積左.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric１階壁率面積左.BackColor = Color.White
            End If
        ElseIf dum = 4 Then
            '１階右
            SharedState.MaxKaberituMenseki(1, 1) = Numeric１階壁率面積右.Value
            If Val(Numeric１階壁率面積右.Value) <> Val(Label１階壁率面積右.Text) Then
                Numeric１階壁率面積右.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric１階壁率面積右.BackColor = Color.White
            End If
        ElseIf dum = 5 Then
            '２階上
            SharedState.MaxKaberituMenseki(2, 3) = Numeric２階壁率面積上.Value
            If Val(Numeric２階壁率面積上.Value) <> Val(Label２階壁率面積上.Text) Then
                Numeric２階壁率面積上.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric２階壁率面積上.BackColor = Color.White
            End If
        ElseIf dum = 6 Then
            '２階下
            SharedState.MaxKaberituMenseki(2, 2) = Numeric２階壁率面積下.Value
            If Val(Numeric２階壁率面積下.Value) <> Val(Label２階壁率面積下.Text) Then
                Numeric２階壁率面積下.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric２階壁率面積下.BackColor = Color.White
            End If
        ElseIf dum = 7 Then
            '２階左
            SharedState.MaxKaberituMenseki(2, 0) = Numeric２階壁率面積左.Value
            If Val(Numeric２階壁率面積左.Value) <> Val(Label２階壁率面積左.Text) Then
                Numeric２階壁率面積左.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric２階壁率面積左.BackColor = Color.White
            End If
        ElseIf dum = 8 Then
            '２階右
            SharedState.MaxKaberituMenseki(2, 1) = Numeric２階壁率面積右.Value
            If Val(Numeric２階壁率面積右.Value) <> Val(Label２階壁率面積右.Text) Then
                Numeric２階壁率面積右.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric２階壁率面積右.BackColor = Color.White
            End If
        ElseIf dum = 9 Then
            '３階上
            SharedState.MaxKaberituMenseki(3, 3) = Numeric３階壁率面積上.Value
            ' Floor 3 fields are stored and tinted even when Kaidate selects fewer floors; only
            ' the checkbox pass below skips them.
            If Val(Numeric３階壁率面積上.Value) <> Val(Label３階壁率面積上.Text) Then
                Numeric３階壁率面積上.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric３階壁率面積上.BackColor = Color.White
            End If
        ElseIf dum = 10 Then
            '３階下
            SharedState.MaxKaberituMenseki(3, 2) = Numeric３階壁率面積下.Value
            If Val(Numeric３階壁率面積下.Value) <> Val(Label３階壁率面積下.Text) Then
                Numeric３階壁率面積下.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric３階壁率面積下.BackColor = Color.White
            End If
        ElseIf dum = 11 Then
            '３階左
            SharedState.MaxKaberituMenseki(3, 0) = Numeric３階壁率面積左.Value
            If Val(Numeric３階壁率面積左.Value) <> Val(Label３階壁率面積左.Text) Then
                Numeric３階壁率面積左.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric３階壁率面積左.BackColor = Color.White
            End If
        ElseIf dum = 12 Then
            '３階右
            SharedState.MaxKaberituMenseki(3, 1) = Numeric３階壁率面積右.Value
            If Val(Numeric３階壁率面積右.Value) <> Val(Label３階壁率面積右.Text) Then
                Numeric３階壁率面積右.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Numeric３階壁率面積右.BackColor = Color.White
            End If
        End If

        ' The checkbox is rebuilt from every field on the used floors, not only the edited one, so
        ' reverting one field leaves it ticked while another still differs.
        If Val(Numeric１階壁率面積上.Value) <> Val(Label１階壁率面積上.Text) Then
            ' The chain checks floor 1 first and stops at the first field that differs from its
            ' label.
            CheckＤＦ壁率比面積.Checked = True
        ElseIf Val(Numeric１階壁率面積下.Value) <> Val(Label１階壁率面積下.Text) Then
            CheckＤＦ壁率比面積.Checked = True
        ElseIf Val(Numeric１階壁率面積左.Value) <> Val(Label１階壁率面積左.Text) Then
            CheckＤＦ壁率比面積.Checked = True
        ElseIf Val(Numeric１階壁率面積右.Value) <> Val(Label１階壁率面積右.Text) Then
            CheckＤＦ壁率比面積.Checked = True
        ElseIf SharedState.Kaidate = 0 Then
            ' Reached when Kaidate is 0 and all four floor 1 fields match their labels.
            CheckＤＦ壁率比面積.Checked = False
        Else
            If Val(Numeric２階壁率面積上.Value) <> Val(Label２階壁率面積上.Text) Then
                CheckＤＦ壁率比面積.Checked = True
            ElseIf Val(Numeric２階壁率面積下.Value) <> Val(Label２階壁率面積下.Text) Then
                CheckＤＦ壁率比面積.Checked = True
            ElseIf Val(Numeric２階壁率面積左.Value) <> Val(Label２階壁率面積左.Text) Then
                CheckＤＦ壁率比面積.Checked = True
            ElseIf Val(Numeric２階壁率面積右.Value) <> Val(Label２階壁率面積右.Text) Then
                CheckＤＦ壁率比面積.Checked = True
            ElseIf SharedState.Kaidate = 1 Then
                ' Reached when Kaidate is 1 and all eight fields on floors 1 and 2 match.
                CheckＤＦ壁率比面積.Checked = False
            Else
                If Val(Numeric３階壁率面積上.Value) <> Val(Label３階壁率面積上.Text) Then
                    CheckＤＦ壁率比面積.Checked = True
                ElseIf Val(Numeric３階壁率面積下.Value) <> Val(Label３階壁率面積下.Text) Then
                    CheckＤＦ壁率比面積.Checked = True
                ElseIf Val(Numeric３階壁率面積左.Value) <> Val(Label３階壁率面積左.Text) Then
                    CheckＤＦ壁率比面積.Checked = True
                ElseIf Val(Numeric３階壁率面積右.Value) <> Val(Label３階壁率面積右.Text) Then
                    CheckＤＦ壁率比面積.Checked = True
                Else
                    ' Reached only when all twelve fields match their labels.
                    CheckＤＦ壁率比面積.Checked = False
                End If
            End If
        End If

        ' Focus moves to the checkbox after every change that passes the guard at the top,
        ' including tags outside 1 to 12.
        CheckＤＦ壁率比面積.Focus()

    End Sub

End Class
End Namespace
