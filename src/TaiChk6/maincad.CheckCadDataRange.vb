' Checks the loaded CAD lines against the building's extent, a boundary or display range, and
' several labelled line types, and warns the user with message boxes. Everything is read from
' SharedState. Per-floor extents build a rectangle widened by 3000 on each side, and each CadData
' row is tested against it. KyokaiData or DisplayCoords then gives a second limit. The checks run
' in a fixed order joined by GoTo labels, and each scan stops at its first matching row, so each
' check shows at most one message before the next one starts. Some warnings also switch on overlay
' menu items and call GamenSaihyoji to redraw, so the range the line crossed is visible.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub CheckCadDataRange()
        ' Holds the combined extent as min X, max X, min Y, max Y; it is typed Object, so the
        ' comparisons and additions below are late-bound.
        Dim Gmax(3) As Object
        Dim kei As Object
        Dim dtyp As Object
        Dim i, itmp As Integer
        ' Bounding box of the boundary rows: x1 and y1 end as maxima, x2 and y2 as minima.
        Dim x1, y1, x2, y2 As Single
        Dim TmpP7 As String = ""
        Dim TmpP9 As String = ""
        ' Index of the boundary row, from 1 to 4, that is being folded into the box.
        Dim kokF As Integer
        '---------------------------------

        x1 = 0.0!
        x2 = 0.0!
        y1 = 0.0!
        y2 = 0.0!

        ' With no lines there is nothing to check; every loop below runs from row 0 to LineCount
        ' inclusive.
        If SharedState.LineCount = 0 Then Exit Sub

        ' Any zero first-entry extent ends the method before any check runs, including the
        ' boundary and label checks further down.
        If SharedState.MaxWidthX1(1) = 0 Or SharedState.MaxWidthX2(1) = 0 Or _
            SharedState.MaxWidthY1(1) = 0 Or SharedState.MaxWidthY2(1) = 0 Then Exit Sub

        ' Kaidate 0 takes the entry-1 extents as they are; higher values fold in more entries,
        ' keeping the smaller X1/Y1 and the larger X2/Y2 so the rectangle covers every included
        ' entry.
        If SharedState.Kaidate = 0 Then
            Gmax(0) = SharedState.MaxWidthX1(1)
            Gmax(1) = SharedState.MaxWidthX2(1)
            Gmax(2) = SharedState.MaxWidthY1(1)
            Gmax(3) = SharedState.MaxWidthY2(1)
        ElseIf SharedState.Kaidate = 1 Then
            '２階建はX1,X2,Y1,Y2の２つめまで
            If SharedState.MaxWidthX1(1) < SharedState.MaxWidthX1(2) Then
                Gmax(0) = SharedState.MaxWidthX1(1)
            Else
                Gmax(0) = SharedState.MaxWidthX1(2)
            End If
            If SharedState.MaxWidthX2(1) > SharedState.MaxWidthX2(2) Then
                Gmax(1) = SharedState.MaxWidthX2(1)
            Else
                Gmax(1) = SharedState.MaxWidthX2(2)
            End If
            If SharedState.MaxWidthY1(1) < SharedState.MaxWidthY1(2) Then
                Gmax(2) = SharedState.MaxWidthY1(1)
            Else
                Gmax(2) = SharedState.MaxWidthY1(2)
            End If
            If SharedState.MaxWidthY2(1) > SharedState.MaxWidthY2(2) Then
                Gmax(3) = SharedState.MaxWidthY2(1)
            Else
                Gmax(3) = SharedState.MaxWidthY2(2)
            End If

        ElseIf SharedState.Kaidate = 2 Then
            '３階建はX1,X2,Y1,Y2の３つめまで
            If SharedState.MaxWidthX1(1) < SharedState.MaxWidthX1(2) Then
                Gmax(0) = SharedState.MaxWidthX1(1)
            Else
                Gmax(0) = SharedState.MaxWidthX1(2)
            End If
            ' The third entry is folded in the same way; for example, X1 entries 500, 800 and 200
            ' give Gmax(0) = 200.
            If Gmax(0) > SharedState.MaxWidthX1(3) Then
                Gmax(0) = SharedState.MaxWidthX1(3)
            End If
            If SharedState.MaxWidthX2(1) > SharedState.MaxWidthX2(2) Then
                Gmax(1) = SharedState.MaxWidthX2(1)
            Else
                Gmax(1) = SharedState.MaxWidthX2(2)
            End If
            If Gmax(1) < SharedState.MaxWidthX2(3) Then
                Gmax(1) = SharedState.MaxWidthX2(3)
            End If
            If SharedState.MaxWidthY1(1) < SharedState.MaxWidthY1(2) Then
                Gmax(2) = SharedState.MaxWidthY1(1)
            Else
                Gmax(2) = SharedState.MaxWidthY1(2)
            End If
            If Gmax(2) > SharedState.MaxWidthY1(3) Then
                Gmax(2) = SharedState.MaxWidthY1(3)
            End If
            If SharedState.MaxWidthY2(1) > SharedState.MaxWidthY2(2) Then
                Gmax(3) = SharedState.MaxWidthY2(1)
            Else
                Gmax(3) = SharedState.MaxWidthY2(2)
            End If
            If Gmax(3) < SharedState.MaxWidthY2(3) Then
                Gmax(3) = SharedState.MaxWidthY2(3)
            End If
        End If

        ' Widens the rectangle by 3000 on each side; with X1 = 1000 and X2 = 9000, a line is
        ' flagged only when an endpoint lies left of -2000 or right of 12000.
        Gmax(0) = Gmax(0) - 3000
        Gmax(1) = Gmax(1) + 3000
        Gmax(2) = Gmax(2) - 3000
        Gmax(3) = Gmax(3) + 3000

        '１F外周列
        For i = 0 To SharedState.LineCount
            ' Rows of these types are left out of the outer band test.
            If SharedState.CadData(i, 0) = 1 Or _
               SharedState.CadData(i, 0) = 2 Or _
               SharedState.CadData(i, 0) = 21 Or _
               SharedState.CadData(i, 0) = 5 Or _
               SharedState.CadData(i, 0) = 51 Then Continue For
            ' Column 8 selects which message set is used at Lpt8.
            kei = SharedState.CadData(i, 8)
            ' An endpoint (columns 1 and 3 for X, 2 and 4 for Y) left of the band gives 10. The
            ' inner test adds the 3000 back, so it compares Y against the unwidened extent: a line
            ' also below that extent becomes 12, and one above it becomes 13.
            If SharedState.CadData(i, 1) < Gmax(0) Or SharedState.CadData(i, 3) < Gmax(0) Then
                dtyp = 10
                If SharedState.CadData(i, 2) < (Gmax(2) + 3000) Or SharedState.CadData(i, 4) < (Gmax(2) + 3000) Then
                    dtyp = 12 : GoTo Lpt8
                ElseIf SharedState.CadData(i, 2) > (Gmax(3) - 3000) Or SharedState.CadData(i, 4) > (Gmax(3) - 3000) Then
                    dtyp = 13 : GoTo Lpt8
                End If
                GoTo Lpt8
            ElseIf SharedState.CadData(i, 1) > Gmax(1) Or SharedState.CadData(i, 3) > Gmax(1) Then
                ' The right side mirrors the left: 20, or 22 below and 23 above the unwidened Y
                ' extent.
                dtyp = 20
                If SharedState.CadData(i, 2) < (Gmax(2) + 3000) Or SharedState.CadData(i, 4) < (Gmax(2) + 3000) Then
                    dtyp = 22 : GoTo Lpt8
                ElseIf SharedState.CadData(i, 2) > (Gmax(3) - 3000) Or SharedState.CadData(i, 4) > (Gmax(3) - 3000) Then
                    dtyp = 23 : GoTo Lpt8
                End If
                GoTo Lpt8
            ElseIf SharedState.CadData(i, 2) < Gmax(2) Or SharedState.CadData(i, 4) < Gmax(2) Then
                ' Below the band gives 30, but corners reuse the left/right codes, so a line also
                ' left of the unwidened X extent becomes 12 and one also right of it becomes 22.
                dtyp = 30
                If SharedState.CadData(i, 1) < (Gmax(0) + 3000) Or SharedState.CadData(i, 3) < (Gmax(0) + 3000) Then
                    dtyp = 12 : GoTo Lpt8
                ElseIf SharedState.CadData(i, 1) > (Gmax(1) - 3000) Or SharedState.CadData(i, 3) > (Gmax(1) - 3000) Then
                    dtyp = 22 : GoTo Lpt8
                End If
                GoTo Lpt8
            ElseIf (SharedState.CadData(i, 2) > Gmax(3) Or SharedState.CadData(i, 4) > Gmax(3)) Then
                ' Above the band gives 40, with corners 13 and 23, matching the codes the X
                ' branches produce for the same corners.
                dtyp = 40
                If SharedState.CadData(i, 1) < (Gmax(0) + 3000) Or SharedState.CadData(i, 3) < (Gmax(0) + 3000) Then
                    dtyp = 13 : GoTo Lpt8
                ElseIf SharedState.CadData(i, 1) > (Gmax(1) - 3000) Or SharedState.CadData(i, 3) > (Gmax(1) - 3000) Then
                    dtyp = 23 : GoTo Lpt8
                End If
                GoTo Lpt8
            End If
        Next i : GoTo Lpt9
' Reached only from the first offending row; a loop that finds none goes straight to Lpt9. A kei
' outside 1 to 3 shows nothing here.
Lpt8:
        If kei = 1 Then
            If dtyp = 10 Then
                TmpP7 = Messages.olf
            ElseIf dtyp = 12 Then
                TmpP7 = Messages.olg
            ElseIf dtyp = 13 Then
                TmpP7 = Messages.olh
            ElseIf dtyp = 20 Then
                TmpP7 = Messages.oli
            ElseIf dtyp = 22 Then
                TmpP7 = Messages.olj
            ElseIf dtyp = 23 Then
                TmpP7 = Messages.olk
            ElseIf dtyp = 30 Then
                TmpP7 = Messages.oll
            ElseIf dtyp = 40 Then
                TmpP7 = Messages.olm
            Else
                GoTo Lpt9
            End If
            ' Switches on the 3 m perimeter overlay and redraws before the message, but only when
            ' it was off, so the band the line crossed is on screen.
            If 建物外周３ｍ線表示ToolStripMenuItem.Checked = False Then 建物外周３ｍ線表示ToolStripMenuItem.Checked = True : GamenSaihyoji()

            ' The floor-specific text is joined with the shared suffix oln.
            MessageBox.Show(TmpP7 & Messages.oln, Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ElseIf kei = 2 Then
            If dtyp = 10 Then
                TmpP7 = Messages.olo
            ElseIf dtyp = 12 Then
                TmpP7 = Messages.olp
            ElseIf dtyp = 13 Then
                TmpP7 = Messages.olq
            ElseIf dtyp = 20 Then
                TmpP7 = Messages.olr
            ElseIf dtyp = 22 Then
                TmpP7 = Messages.qjs
            ElseIf dtyp = 23 Then
                TmpP7 = Messages.ols
            ElseIf dtyp = 30 Then
                TmpP7 = Messages.olt
            ElseIf dtyp = 40 Then
                TmpP7 = Messages.olu
            Else
                GoTo Lpt9
            End If
            If 建物外周３ｍ線表示ToolStripMenuItem.Checked = False Then 建物外周３ｍ線表示ToolStripMenuItem.Checked = True : GamenSaihyoji()

            MessageBox.Show(TmpP7 & Messages.oln, Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ElseIf kei = 3 Then
            If dtyp = 10 Then
                TmpP7 = Messages.olv
            ElseIf dtyp = 12 Then
                TmpP7 = Messages.olw
            ElseIf dtyp = 13 Then
                TmpP7 = Messages.olx
            ElseIf dtyp = 20 Then
                TmpP7 = Messages.oly
            ElseIf dtyp = 22 Then
                TmpP7 = Messages.olz
            ElseIf dtyp = 23 Then
                TmpP7 = Messages.oma
            ElseIf dtyp = 30 Then
                TmpP7 = Messages.omb
            ElseIf dtyp = 40 Then
                TmpP7 = Messages.omc
            Else
                GoTo Lpt9
            End If
            If 建物外周３ｍ線表示ToolStripMenuItem.Checked = False Then 建物外周３ｍ線表示ToolStripMenuItem.Checked = True : GamenSaihyoji()

            MessageBox.Show(TmpP7 & Messages.oln, Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End If
Lpt9:

        ' A first boundary row whose column 0 equals 1000 selects the boundary rectangle;
        ' otherwise each coordinate is limited to plus or minus DisplayCoords.
        If SharedState.KyokaiData(1, 0) = 1000 Then
            For kokF = 1 To 4
                If kokF = 1 Then
                    ' Row 1 seeds both the max and the min from its own start point before its end
                    ' point widens them, so the box starts from real data rather than from the
                    ' zeros set above.
                    x1 = CSng(Val(SharedState.KyokaiData(1, 1))) : x2 = CSng(Val(SharedState.KyokaiData(1, 1)))
                    y1 = CSng(Val(SharedState.KyokaiData(1, 2))) : y2 = CSng(Val(SharedState.KyokaiData(1, 2)))
                    If x1 < Val(SharedState.KyokaiData(1, 3)) Then x1 = CSng(Val(SharedState.KyokaiData(1, 3)))
                    If x2 > Val(SharedState.KyokaiData(1, 3)) Then x2 = CSng(Val(SharedState.KyokaiData(1, 3)))
                    If y1 < Val(SharedState.KyokaiData(1, 4)) Then y1 = CSng(Val(SharedState.KyokaiData(1, 4)))
                    If y2 > Val(SharedState.KyokaiData(1, 4)) Then y2 = CSng(Val(SharedState.KyokaiData(1, 4)))
                Else
                    ' Rows 2 to 4 only widen the box, and both endpoints of each row count.
                    If x1 < Val(SharedState.KyokaiData(kokF, 1)) Then x1 = CSng(Val(SharedState.KyokaiData(kokF, 1)))
                    If x2 > Val(SharedState.KyokaiData(kokF, 1)) Then x2 = CSng(Val(SharedState.KyokaiData(kokF, 1)))
                    If x1 < Val(SharedState.KyokaiData(kokF, 3)) Then x1 = CSng(Val(SharedState.KyokaiData(kokF, 3)))
                    If x2 > Val(SharedState.KyokaiData(kokF, 3)) Then x2 = CSng(Val(SharedState.KyokaiData(kokF, 3)))
                    If y1 < Val(SharedState.KyokaiData(kokF, 2)) Then y1 = CSng(Val(SharedState.KyokaiData(kokF, 2)))
                    If y2 > Val(SharedState.KyokaiData(kokF, 2)) Then y2 = CSng(Val(SharedState.KyokaiData(kokF, 2)))
                    If y1 < Val(SharedState.KyokaiData(kokF, 4)) Then y1 = CSng(Val(SharedState.KyokaiData(kokF, 4)))
                    If y2 > Val(SharedState.KyokaiData(kokF, 4)) Then y2 = CSng(Val(SharedState.KyokaiData(kokF, 4)))
                End If
            Next
            ' Any endpoint outside the box sends control to Lpt1; Val turns the stored values into
            ' numbers for the comparison.
            For i = 0 To SharedState.LineCount
                If Val(SharedState.CadData(i, 1)) > x1 Or Val(SharedState.CadData(i, 1)) < x2 Then GoTo Lpt1
                If Val(SharedState.CadData(i, 3)) > x1 Or Val(SharedState.CadData(i, 3)) < x2 Then GoTo Lpt1
                If Val(SharedState.CadData(i, 2)) > y1 Or Val(SharedState.CadData(i, 2)) < y2 Then GoTo Lpt1
                If Val(SharedState.CadData(i, 4)) > y1 Or Val(SharedState.CadData(i, 4)) < y2 Then GoTo Lpt1
            Next
        Else
            For i = 0 To SharedState.LineCount
                ' Example: with DisplayCoords 50000, an endpoint at X = -50001 triggers the
                ' warning, while exactly plus or minus 50000 passes.
                If Math.Abs(SharedState.CadData(i, 1)) > SharedState.DisplayCoords Or _
                    Math.Abs(SharedState.CadData(i, 2)) > SharedState.DisplayCoords Or _
                    Math.Abs(SharedState.CadData(i, 3)) > SharedState.DisplayCoords Or _
                    Math.Abs(SharedState.CadData(i, 4)) > SharedState.DisplayCoords Then GoTo Lpt1
            Next
        End If
        ' All lines are inside, so the range warning is skipped.
        GoTo Lpt2
Lpt1:
        ' itmp is used as a flag here so the screen is redrawn once, even when both overlays had
        ' to be switched on.
        itmp = 0
        If 表示座標範囲線表示ToolStripMenuItem.Checked = False Then 表示座標範囲線表示ToolStripMenuItem.Checked = True : itmp = 1
        If 建物外周３ｍ線表示ToolStripMenuItem.Checked = False Then 建物外周３ｍ線表示ToolStripMenuItem.Checked = True : itmp = 1
        If itmp = 1 Then GamenSaihyoji()

        MessageBox.Show(Messages.omd, Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

' Each scan below looks for a line of type 2 or 5 whose column 5 text matches a label and whose
' column 8 meets a floor condition, then shows one message for the first match.
Lpt2:
        ' itmp is reused as the row counter, so its flag value from Lpt1 is no longer needed.
        For itmp = 0 To SharedState.LineCount
            TmpP9 = ""
            ' Only text that Val reads as zero, such as non-numeric text, is kept as a label; a
            ' numeric value leaves TmpP9 empty, so it cannot match.
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And Val(SharedState.CadData(itmp, 5)) = 0 Then TmpP9 = SharedState.CadData(itmp, 5)
            ' Column 8 must equal Kaidate + 1, for example 2 when Kaidate is 1.
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And _
                TmpP9 = Messages.ifj And _
                SharedState.CadData(itmp, 8) = SharedState.Kaidate + 1 Then
                ' kei is overwritten here so the message is chosen by this row's floor, not by the
                ' row found in the band test.
                kei = SharedState.CadData(itmp, 8)
                GoTo Lpt3
            End If
        Next itmp
        GoTo Lpt4
Lpt3:
        If kei = 1 Then
            MessageBox.Show(Messages.ome, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf kei = 2 Then
            MessageBox.Show(Messages.omf, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf kei = 3 Then
            MessageBox.Show(Messages.omg, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
Lpt4:
        For itmp = 0 To SharedState.LineCount
            TmpP9 = ""
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And Val(SharedState.CadData(itmp, 5)) = 0 Then TmpP9 = SharedState.CadData(itmp, 5)
            ' Any of six labels on the Kaidate + 1 floor triggers the second message set.
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And _
                (TmpP9 = Messages.kyi Or TmpP9 = Messages.lvt Or TmpP9 = Messages.lvu Or TmpP9 = Messages.lvv Or TmpP9 = Messages.lvw Or TmpP9 = Messages.lvx) And _
                SharedState.CadData(itmp, 8) = SharedState.Kaidate + 1 Then
                kei = SharedState.CadData(itmp, 8)
                GoTo Lpt5
            End If
        Next itmp : GoTo Lpt6
Lpt5:
        If kei = 1 Then
            MessageBox.Show(Messages.omh, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf kei = 2 Then
            MessageBox.Show(Messages.omi, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf kei = 3 Then
            MessageBox.Show(Messages.omj, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
Lpt6:
        For itmp = 0 To SharedState.LineCount
            TmpP9 = ""
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And Val(SharedState.CadData(itmp, 5)) = 0 Then TmpP9 = SharedState.CadData(itmp, 5)
            ' Here column 8 only has to exceed 1, so kei is above 1 and the empty kei = 1 branch
            ' at Lpt7 cannot be reached from this scan.
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And _
                (TmpP9 = Messages.lvy Or TmpP9 = Messages.lvz) And _
                SharedState.CadData(itmp, 8) > 1 Then
                kei = SharedState.CadData(itmp, 8)
                GoTo Lpt7
            End If
        Next itmp : GoTo Lpt12
Lpt7:
        If kei = 1 Then
        ElseIf kei = 2 Then
            MessageBox.Show(Messages.omk, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf kei = 3 Then
            MessageBox.Show(Messages.oml, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
Lpt12:
        For itmp = 0 To SharedState.LineCount
            TmpP9 = ""
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And Val(SharedState.CadData(itmp, 5)) = 0 Then TmpP9 = SharedState.CadData(itmp, 5)
            ' The last check applies only to rows whose column 8 is 1, so omm is shown at most
            ' once.
            If (SharedState.CadData(itmp, 0) = 2 Or SharedState.CadData(itmp, 0) = 5) And _
                TmpP9 = Messages.kyj And _
                SharedState.CadData(itmp, 8) = 1 Then
                kei = SharedState.CadData(itmp, 8)
                GoTo Lpt10
            End If
        Next itmp : GoTo Lpt11
Lpt10:
        If kei = 1 Then
            MessageBox.Show(Messages.omm, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
' Exit point of the final scan, reached whether or not a match was found.
Lpt11:
    End Sub

End Class
End Namespace
