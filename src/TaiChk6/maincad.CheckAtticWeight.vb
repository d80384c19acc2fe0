' Handles a button click that checks where the attic area lies relative to a reference rectangle
' taken from the level-2 extents in SharedState, then writes a rounded area into one of two text
' boxes. If MensekiData holds any individual-area rows for the current storey, control jumps to a
' polygon path. That path closes each outline, sums shoelace areas and classifies each vertex as
' inside or outside the rectangle. Otherwise the method counts CadData lines per rectangle and
' shows the precomputed area 重小屋裏面積(1). Both paths end by clearing the two seismic-weight boxes.
Imports System.Math
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub CheckAtticWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button小屋裏面積計算2.Click
        Dim Tx As Double
        Dim WS1 As Double
        Dim カウント As Integer
        Dim エラー As Integer
        Dim 室 As Integer
        Dim 平屋 As Integer
        Dim X1Min As Single
        Dim X1Max As Single
        Dim Y1Min As Single
        Dim Y1Max As Single
        Dim a As Integer
        Dim i As Integer
        Dim カウントERR As Integer
        Dim WS3 As Integer

        i = 0
        室 = 0
        カウント = 0
        カウントERR = 0
        WS3 = 0
        エラー = 0
        a = 0
        平屋 = 0
        X1Min = 0
        Y1Min = 0
        X1Max = 0
        Y1Max = 0
        Tx = 0
        WS1 = 0

        ' Maps the storey setting to the storey code matched in MensekiData column 0: Kaidate 1
        ' gives 2, Kaidate 2 gives 3, and any other value leaves 0.
        If SharedState.Kaidate = 1 Then
            平屋 = 2
        ElseIf SharedState.Kaidate = 2 Then
            平屋 = 3
        End If

        ' Orders the two X edges so the inside tests can use Min <= v <= Max whatever order the
        ' extents were stored in; for example X1 = 9000 and X2 = 0 give X1Min 0 and X1Max 9000.
        If SharedState.MaxWidthX1(2) < SharedState.MaxWidthX2(2) Then
            X1Min = SharedState.MaxWidthX1(2)
            X1Max = SharedState.MaxWidthX2(2)
        Else
            X1Min = SharedState.MaxWidthX2(2)
            X1Max = SharedState.MaxWidthX1(2)
        End If

        If SharedState.MaxWidthY1(2) < SharedState.MaxWidthY2(2) Then
            Y1Min = SharedState.MaxWidthY1(2)
            Y1Max = SharedState.MaxWidthY2(2)
        Else
            Y1Min = SharedState.MaxWidthY2(2)
            Y1Max = SharedState.MaxWidthY1(2)
        End If

        ' Only detects whether any row has column 0 equal to the storey code, column 7 equal to 3
        ' and column 8 in 1..KobetuMensekiCount. The first hit leaves both loops via GoTo, and the
        ' rows are read again under KobetuMensekiLoop.
        For a = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = 平屋 And SharedState.MensekiData(i, 7) = 3 And SharedState.MensekiData(i, 8) = a Then
                    GoTo KobetuMensekiLoop
                End If
            Next
        Next

        '四角がある場合は、小屋裏の範囲チェックを行う
        If SharedState.Kaku4Count Then

            ' Runs only when Kaku4Count is nonzero, since the Integer is converted to Boolean for
            ' the If; the notice is shown before any counting.
            Call MessageBox.Show(Messages.AtticAreaCheckNotice(),
                Messages.AppTitle(),
                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            エラー = 0
            カウントERR = 0
            ' For each rectangle number 室, its edges are the CadData rows with column 0 = 10,
            ' column 8 = 1, column 9 = 室 and column 15 other than 1. WS3 counts them and カウント
            ' counts those lying inside. Each counter bumps its total only at exactly 4, so one
            ' rectangle adds at most one to エラー and one to カウントERR.
            For 室 = 1 To SharedState.Kaku4Count
                カウント = 0
                WS3 = 0

                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 8) = 1 And SharedState.CadData(i, 9) = 室 Then
                        If SharedState.CadData(i, 15) <> 1 Then
                            WS3 = WS3 + 1
                            If WS3 = 4 Then
                                エラー = エラー + 1
                            End If
                            ' Columns 1 and 3 are the endpoint X values and columns 2 and 4 the Y
                            ' values; a line is inside only when all four lie in the closed range.
                            If X1Min <= SharedState.CadData(i, 1) And SharedState.CadData(i, 1) <= X1Max And
                            X1Min <= SharedState.CadData(i, 3) And SharedState.CadData(i, 3) <= X1Max Then
                                If Y1Min <= SharedState.CadData(i, 2) And SharedState.CadData(i, 2) <= Y1Max And
                                Y1Min <= SharedState.CadData(i, 4) And SharedState.CadData(i, 4) <= Y1Max Then
                                    カウント = カウント + 1
                                    If カウント = 4 Then
                                        カウントERR = カウントERR + 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next

            ' エラー is the number of rectangles with four or more edges, and カウントERR is how many of
            ' those are fully inside. Equal and nonzero means all inside, both nonzero but unequal
            ' means mixed, and none inside means outside. The none notice needs no qualifying
            ' rectangle and a zero 重小屋裏面積(1).
            If エラー > 0 And カウントERR > 0 And エラー = カウントERR Then
                Call MessageBox.Show(Messages.AtticAreaInsideNotice(),
                    Messages.AppTitle(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ElseIf エラー > 0 And カウントERR > 0 Then
                Call MessageBox.Show(Messages.AtticAreaMixedNotice(),
                    Messages.AppTitle(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ElseIf エラー > 0 And カウントERR = 0 Then
                Call MessageBox.Show(Messages.AtticAreaOutsideNotice(),
                    Messages.AppTitle(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ElseIf エラー = 0 AndAlso SharedState.重小屋裏面積(1) = 0 Then
                Call MessageBox.Show(Messages.AtticAreaNoneNotice(),
                    Messages.AppTitle(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If

        ' Only storey code 2 (Kaidate 1) writes the precomputed area; for other codes both area
        ' boxes keep their contents.
        If 平屋 <> 3 AndAlso 平屋 = 2 Then
            If SharedState.重小屋裏面積(1) = 0 Then
                Text小屋裏面積2.Text = ""
            Else
                ' Equal counts, including both 0 when no rectangle qualified, send the area to
                ' Text小屋裏面積11; a mismatch means some rectangle lies outside, so the area goes to
                ' Text小屋裏面積2.
                If エラー = カウントERR Then
                    WS1 = CDbl(SharedState.重小屋裏面積(1))

                    ' Rounds up to two decimals unless the excess is under 0.001: 12.345 gives
                    ' 1234.5 + 0.9 = 1235.4, truncated to 1235, so 12.35.
                    WS1 = Fix(WS1 * 100 + 0.9) / 100

                    Text小屋裏面積11.Text = Format(WS1, Messages.AreaFormat())

                Else
                    WS1 = CDbl(SharedState.重小屋裏面積(1))

                    WS1 = Fix(WS1 * 100 + 0.9) / 100

                    Text小屋裏面積2.Text = Format(WS1, Messages.AreaFormat())
                End If

            End If
        End If

        '小屋裏地震重量などが変わるので、小屋裏地震時重量、屋根地震時重量を空白にします
        Text小屋裏地震時重量2.Text = ""
        Text屋根地震時重量2.Text = ""
        ' The first path ends here. When Check未計算 is checked, the roof-weight group is tinted
        ' light green, the same final step the polygon path takes.
        If Not Check未計算.Checked Then
            Exit Sub
        End If
        Group屋根重量2.BackColor = Color.FromArgb(&HE6, &HFF, &HE6)
        Exit Sub

' Reached only from the GoTo above, so the rectangle counting and its notices are skipped. エラー and
' WS3 are reused as flags: エラー becomes 1 when any vertex is inside the range, and WS3 becomes 1
' when any vertex is outside.
KobetuMensekiLoop:

        エラー = 0
        WS3 = 0
        For a = 1 To SharedState.KobetuMensekiCount
            ' TakakuX/TakakuY are shared 1-based vertex buffers, and TakakuCount is the next free
            ' slot, reset to 1 for each region a. Tx holds that region's doubled signed area.
            SharedState.TakakuCount = 1
            Tx = 0
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = 平屋 And SharedState.MensekiData(i, 7) = 3 And SharedState.MensekiData(i, 8) = a Then
                    ' The first matching row supplies its start (columns 1,2) and end (columns
                    ' 4,5), and each later row supplies only its end. The rows must therefore be
                    ' stored in outline order, each starting where the previous one ended.
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = SharedState.TakakuCount + 1
                    End If
                End If
            Next
            ' Skips a region with no rows. If the last vertex is within SakuzuGosa of the first on
            ' both axes, it is snapped onto the first and the count drops so that point becomes
            ' the closing copy; otherwise a copy of vertex 1 is written at TakakuCount. Either way
            ' the distinct vertices are 1 to TakakuCount - 1.
            If SharedState.TakakuCount > 1 Then
                If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And
                SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa) And
                (SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And
                SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa) Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If
                ' Shoelace sum of (X(i+1) - X(i-1)) * Y(i), with index 1 wrapping to the last
                ' vertex and the last wrapping to 1. For the square (0,0), (1000,0), (1000,1000),
                ' (0,1000) the terms are 0, 0, -1000000 and -1000000, giving -2000000.
                For i = 1 To SharedState.TakakuCount - 1
                    If X1Min <= SharedState.TakakuX(i) And SharedState.TakakuX(i) <= X1Max And
                    Y1Min <= SharedState.TakakuY(i) And SharedState.TakakuY(i) <= Y1Max Then
                        エラー = 1
                    Else
                        WS3 = 1
                    End If
                    If i = 1 Then
                        Tx = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = SharedState.TakakuCount - 1 Then
                        Tx = Tx + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        Tx = Tx + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next
                ' Abs makes each region's area independent of winding direction; WS1 totals all
                ' regions and is not reset between them.
                WS1 = WS1 + Abs(Tx)
            End If
        Next

        ' Only an all-inside result goes to Text小屋裏面積11, while outside or mixed results go to
        ' Text小屋裏面積2; with no vertices at all, no area box is written.
        If WS3 = 0 And エラー = 1 Then
            Call MessageBox.Show(Messages.AtticAreaInsideNotice(),
                Messages.AppTitle(),
                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Halves the doubled area and scales by 1000000, so the square above gives 2000000 /
            ' 2000000 = 1.00.
            WS1 = WS1 / 2000000
            WS1 = Fix(WS1 * 100 + 0.9) / 100
            Text小屋裏面積11.Text = Format(WS1, Messages.AreaFormat())
        ElseIf WS3 = 1 And エラー = 0 Then
            Call MessageBox.Show(Messages.AtticAreaOutsideNotice(),
                Messages.AppTitle(),
                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            WS1 = WS1 / 2000000
            WS1 = Fix(WS1 * 100 + 0.9) / 100
            Text小屋裏面積2.Text = Format(WS1, Messages.AreaFormat())
        ElseIf WS3 = 1 And エラー = 1 Then
            Call MessageBox.Show(Messages.AtticAreaMixedNotice(),
                Messages.AppTitle(),
                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            WS1 = WS1 / 2000000
            WS1 = Fix(WS1 * 100 + 0.9) / 100
            Text小屋裏面積2.Text = Format(WS1, Messages.AreaFormat())
        End If

        '小屋裏地震重量などが変わるので、小屋裏地震時重量、屋根地震時重量を空白にします
        Text小屋裏地震時重量2.Text = ""
        Text屋根地震時重量2.Text = ""
        ' Same final step as the first path, which reaches it through an early Exit Sub instead.
        If Check未計算.Checked Then
            Group屋根重量2.BackColor = Color.FromArgb(&HE6, &HFF, &HE6)
        End If

    End Sub
End Class
End Namespace
