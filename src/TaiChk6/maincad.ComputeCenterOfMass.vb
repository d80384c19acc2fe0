' Rebuilds the area table shown on the form, then computes weighted centre coordinates for up to
' three levels and stores them in SharedState.JusinX and JusinY. It first zeroes the
' SumKakuMenseki cells for rows that Kaidate excludes, then fills the display labels either from
' the Label支持 labels or from SumKakuMenseki. Next it refills columns 0 to 3 of SumKakuMenseki from
' either Sekoreikaju or those labels, and hands off to CalculateLoadDistribution or
' CalculateFloorLoads depending on TairyokuKeisan. Last it sums weighted moments and weighted
' areas per level and divides them, reading every input from and writing every result to
' SharedState rather than returning anything.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; its results depend entirely on the contents of
    ''' SharedState and the form's labels at the time of the call.
    ''' </summary>
    Private Sub ComputeCenterOfMass()
        Dim i As Integer, j As Integer
        Dim NagamakechkFrom As Boolean, NagamakechkTo As Boolean
        ' Slots 1 to 3 of these three arrays hold the weighted area, X moment and Y moment for
        ' each level, and slot 0 is never used; because they are Object, the arithmetic and the >
        ' 0 test below are late-bound.
        Dim wKeisuM(3) As Object
        Dim wCalcNX(3) As Object
        Dim wCalcNY(3) As Object
        '======================================================
        '   面積表
        '======================================================
        If SharedState.Kaidate = 0 Then
            ' With Kaidate 0, rows 2 and 3 in columns 5 to 9, plus cell (1,7), are zeroed so the
            ' Else branch below reads 0 from them; Layer1Direct2 then shows just (1,5)+(1,6), and
            ' every Layer2 and Layer3 value built from the table shows 0.
            For i = 2 To 3
                For j = 5 To 9
                    SharedState.SumKakuMenseki(i, j) = 0
                Next
            Next
            SharedState.SumKakuMenseki(1, 7) = 0

        ElseIf SharedState.Kaidate = 1 Then
            ' With Kaidate 1, only row 3 and cell (2,7) are cleared, so Layer2Direct1,
            ' Layer2Direct3 and the Layer3 values show 0, and Layer2Direct2 reduces to
            ' (2,5)+(2,6); any other Kaidate leaves the table untouched.
            For j = 5 To 9
                SharedState.SumKakuMenseki(3, j) = 0
            Next
            SharedState.SumKakuMenseki(2, 7) = 0

        End If
        '============== 2.6.3 ===================
        If Val(Label支持１階面1.Text) > 0 Then
            '支持１階面1(2.6.3開始）
            Face1Direct1Label.Text = Format(Val(Label支持１階面1.Text), Messages.ieo())
            ' The branch is chosen by Val of the first support label, which reads only the leading
            ' number of the text, so an empty or non-numeric label gives 0 and selects the Else
            ' branch.
            Face1Direct2Label.Text = Messages.ieo()
            Face1Direct3Label.Text = Messages.ieo()
            Face1Direct4Label.Text = Messages.ieo()

            Layer1Direct1Label.Text = Format(Val(Label支持１層面1.Text), Messages.ieo())
            Layer1Direct2Label.Text = Format(Val(Label支持１層面2.Text), Messages.ieo())
            Layer1Direct3Label.Text = Format(Val(Label支持１層面3.Text), Messages.ieo())
            Layer1Direct4Label.Text = Format(Val(Label支持１層面4.Text), Messages.ieo())

            Layer2Direct1Label.Text = Format(Val(Label支持２層面1.Text), Messages.ieo())
            Layer2Direct2Label.Text = Format(Val(Label支持２層面2.Text), Messages.ieo())
            Layer2Direct3Label.Text = Format(Val(Label支持２層面3.Text), Messages.ieo())
            Layer2Direct4Label.Text = Format(Val(Label支持２層面4.Text), Messages.ieo())

            ' In both branches, the first and third entries of the Layer3 row and entries 2 to 4
            ' of the Face1 row are set to Messages.ieo() itself rather than to a formatted number.
            Layer3Direct1Label.Text = Messages.ieo()
            Layer3Direct2Label.Text = Format(Val(Label支持３層面2.Text), Messages.ieo())
            Layer3Direct3Label.Text = Messages.ieo()
            Layer3Direct4Label.Text = Format(Val(Label支持３層面4.Text), Messages.ieo())
            '支持１階面1(2.6.3終了）
        Else
            '===============================================
            Face1Direct1Label.Text = Format(SharedState.SumKakuMenseki(1, 5) + SharedState.SumKakuMenseki(1, 6), Messages.ieo())
            Face1Direct2Label.Text = Messages.ieo()
            Face1Direct3Label.Text = Messages.ieo()
            Face1Direct4Label.Text = Messages.ieo()

            Layer1Direct1Label.Text = Format(SharedState.SumKakuMenseki(2, 5), Messages.ieo())
            ' Each row's second entry is its own (5)+(6) sum minus the next row's; for example
            ' (1,5)+(1,6)=120 and (2,5)+(2,6)=80 show 40. Layer3Direct2 takes the whole row 3 sum
            ' because no row follows it.
            Layer1Direct2Label.Text = Format(SharedState.SumKakuMenseki(1, 5) + SharedState.SumKakuMenseki(1, 6) - (SharedState.SumKakuMenseki(2, 5) + SharedState.SumKakuMenseki(2, 6)), Messages.ieo())
            Layer1Direct3Label.Text = Format(SharedState.SumKakuMenseki(1, 7), Messages.ieo())
            Layer1Direct4Label.Text = Format(SharedState.SumKakuMenseki(1, 8), Messages.ieo())

            Layer2Direct1Label.Text = Format(SharedState.SumKakuMenseki(3, 5), Messages.ieo())
            Layer2Direct2Label.Text = Format(SharedState.SumKakuMenseki(2, 5) + SharedState.SumKakuMenseki(2, 6) - (SharedState.SumKakuMenseki(3, 5) + SharedState.SumKakuMenseki(3, 6)), Messages.ieo())
            Layer2Direct3Label.Text = Format(SharedState.SumKakuMenseki(2, 7), Messages.ieo())
            Layer2Direct4Label.Text = Format(SharedState.SumKakuMenseki(2, 8), Messages.ieo())

            Layer3Direct1Label.Text = Messages.ieo()
            Layer3Direct2Label.Text = Format(SharedState.SumKakuMenseki(3, 5) + SharedState.SumKakuMenseki(3, 6), Messages.ieo())
            Layer3Direct3Label.Text = Messages.ieo()
            Layer3Direct4Label.Text = Format(SharedState.SumKakuMenseki(3, 8), Messages.ieo())

            '===============================================
        End If

        ' Columns 0 to 3 of rows 0 to 3 are refilled here, and this step must come after the label
        ' writes above, because the False branch reads those labels back.
        If SharedState.KakuMensekiKeisan = True Then
            For i = 0 To 3
                ' Sekoreikaju is read four entries per row, starting at index 28: row 0 uses 28 to
                ' 31, row 2 uses 36 to 39 and row 3 uses 40 to 43.
                SharedState.SumKakuMenseki(i, 0) = Val(SharedState.Sekoreikaju(28 + (i * 4)))
                SharedState.SumKakuMenseki(i, 1) = Val(SharedState.Sekoreikaju(29 + (i * 4)))
                SharedState.SumKakuMenseki(i, 2) = Val(SharedState.Sekoreikaju(30 + (i * 4)))
                SharedState.SumKakuMenseki(i, 3) = Val(SharedState.Sekoreikaju(31 + (i * 4)))
            Next
        Else
            ' Val turns the formatted label text back into numbers; the cells whose labels were
            ' set to Messages.ieo() receive Val of that text.
            SharedState.SumKakuMenseki(0, 0) = Val(Face1Direct1Label.Text)
            SharedState.SumKakuMenseki(0, 1) = Val(Face1Direct2Label.Text)
            SharedState.SumKakuMenseki(0, 2) = Val(Face1Direct3Label.Text)
            SharedState.SumKakuMenseki(0, 3) = Val(Face1Direct4Label.Text)
            SharedState.SumKakuMenseki(1, 0) = Val(Layer1Direct1Label.Text)
            SharedState.SumKakuMenseki(1, 1) = Val(Layer1Direct2Label.Text)
            SharedState.SumKakuMenseki(1, 2) = Val(Layer1Direct3Label.Text)
            SharedState.SumKakuMenseki(1, 3) = Val(Layer1Direct4Label.Text)
            SharedState.SumKakuMenseki(2, 0) = Val(Layer2Direct1Label.Text)
            SharedState.SumKakuMenseki(2, 1) = Val(Layer2Direct2Label.Text)
            SharedState.SumKakuMenseki(2, 2) = Val(Layer2Direct3Label.Text)
            SharedState.SumKakuMenseki(2, 3) = Val(Layer2Direct4Label.Text)
            SharedState.SumKakuMenseki(3, 0) = Val(Layer3Direct1Label.Text)
            SharedState.SumKakuMenseki(3, 1) = Val(Layer3Direct2Label.Text)
            SharedState.SumKakuMenseki(3, 2) = Val(Layer3Direct3Label.Text)
            SharedState.SumKakuMenseki(3, 3) = Val(Layer3Direct4Label.Text)
        End If

        ' Both hand-offs run after columns 0 to 3 are filled and before the centre calculation; a
        ' TairyokuKeisan other than 1 or 11 calls neither.
        If SharedState.TairyokuKeisan = 1 Then
            CalculateLoadDistribution()
        End If

        If SharedState.TairyokuKeisan = 11 Then
            CalculateFloorLoads()
        End If

        '============================================================
        '   重心座標 及び 重み付き面積 算出
        '============================================================
        For i = 1 To 3
            ' Zeroing all three slots means that any level not assigned below keeps a weighted
            ' area of 0 and is skipped in the final division; with Kaidate 0, no slot is assigned
            ' at all.
            wCalcNX(i) = 0
            wKeisuM(i) = 0
            wCalcNY(i) = 0
        Next i
        If SharedState.Kaidate = 2 Then
            '------  ３Ｆ  ------

            NagamakechkFrom = False
            NagamakechkTo = False

            ' Column 9 of each floor row sets the flags: 1 sets NagamakechkFrom and 2 sets
            ' NagamakechkTo, so both can end up True; if YukaMaisu(3) is 0, the loop body never
            ' runs and both stay False.
            For i = 1 To SharedState.YukaMaisu(3)
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                    NagamakechkFrom = True
                ElseIf SharedState.YukaSyuturyokuData3(i, 9) = 2 Then
                    NagamakechkTo = True
                End If
            Next i
            '- 3F (x,y)  -
            If NagamakechkTo = True Then
                ' Slot 3 gets unweighted sums only when some row had 2 in column 9; otherwise it
                ' stays 0, and JusinX(3) and JusinY(3) keep their previous values.
                wCalcNX(3) = SharedState.SumNX(3) + SharedState.SumNXDSub(3)
                wCalcNY(3) = SharedState.SumNY(3) + SharedState.SumNYDSub(3)
                wKeisuM(3) = SharedState.SumYukaMenseki(3) + SharedState.SumKoryoMenseki(3)
            End If
            '- 3F  -
            wCalcNX(2) = (SharedState.SumNX(2) + SharedState.SumNXDSub(2)) * SharedState.YaneJuryo + (SharedState.SumNXSub(3) * SharedState.FloorLoad)
            ' Slot 2 takes the level 2 moments, including the DSub parts, scaled by YaneJuryo,
            ' plus the level 3 Sub moments scaled by FloorLoad; the X line above is built the same
            ' way.
            wCalcNY(2) = (SharedState.SumNY(2) + SharedState.SumNYDSub(2)) * SharedState.YaneJuryo + (SharedState.SumNYSub(3) * SharedState.FloorLoad)

            ' The Tyoku areas are used only when TyokuYukaMensekiChk is True and no row was marked
            ' 1; the other two paths compute the same Sum-based expression.
            If SharedState.TyokuYukaMensekiChk = True Then
                If NagamakechkFrom = True Then
                    wKeisuM(2) = (((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2)) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo) + ((SharedState.SumYukaMensekiSub(3) - SharedState.KoyauraSakujoMenseki(3)) * SharedState.FloorLoad)
                Else
                    ' Example: Tyoku areas of 50 and 10 less 5 at level 2 with YaneJuryo 2, plus
                    ' 30 less 0 at level 3 with FloorLoad 3, give 55*2 + 30*3 = 200.
                    wKeisuM(2) = (((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoMenseki(2)) - SharedState.TyokuKoyaMenseki(2)) * SharedState.YaneJuryo) + ((SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoyaMenseki(3)) * SharedState.FloorLoad)
                End If
            Else
                wKeisuM(2) = (((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2)) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo) + ((SharedState.SumYukaMensekiSub(3) - SharedState.KoyauraSakujoMenseki(3)) * SharedState.FloorLoad)
            End If
            '------  １階、２階  ------

            NagamakechkFrom = False
            NagamakechkTo = False

            ' The flags are reset and recomputed from the level 2 floor rows, so the level 3 scan
            ' above has no bearing on slot 1.
            For i = 1 To SharedState.YukaMaisu(2)
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                    NagamakechkFrom = True
                ElseIf SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                    NagamakechkTo = True
                End If
            Next i
            '- 2F -
            wCalcNX(1) = (SharedState.SumNX(1) * SharedState.YaneJuryo) + (SharedState.SumNXSub(2) * SharedState.FloorLoad) + (SharedState.SumNXSub(3) * SharedState.FloorLoad)
            ' Slot 1 weights the level 1 moments by YaneJuryo and adds both the level 2 and the
            ' level 3 Sub moments weighted by FloorLoad, so the upper levels also feed the lowest
            ' slot.
            wCalcNY(1) = (SharedState.SumNY(1) * SharedState.YaneJuryo) + (SharedState.SumNYSub(2) * SharedState.FloorLoad) + (SharedState.SumNYSub(3) * SharedState.FloorLoad)

            ' As with slot 2, the Tyoku areas replace the Sum areas only when the check is on and
            ' no row is marked 1; the level 3 term has no deduction in either form.
            If SharedState.TyokuYukaMensekiChk Then
                If NagamakechkFrom = True Then
                    wKeisuM(1) = ((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo) + ((SharedState.SumYukaMensekiSub(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.FloorLoad) + (SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad)
                Else
                    wKeisuM(1) = ((SharedState.TyokuYukaMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo) + ((SharedState.TyokuYukaMenseki(2) - SharedState.TyokuKoyaMenseki(2)) * SharedState.FloorLoad) + (SharedState.TyokuYukaMenseki(3) * SharedState.FloorLoad)
                End If

            Else
                wKeisuM(1) = ((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo) + ((SharedState.SumYukaMensekiSub(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.FloorLoad) + (SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad)
            End If

            '------  ２Ｆ  ------
        ElseIf SharedState.Kaidate = 1 Then

            NagamakechkFrom = False
            NagamakechkTo = False

            ' For Kaidate 1, only the level 2 rows are scanned, and slot 3 stays 0, so JusinX(3)
            ' and JusinY(3) are left as they were.
            For i = 1 To SharedState.YukaMaisu(2)
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                    NagamakechkFrom = True
                ElseIf SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                    NagamakechkTo = True
                End If
            Next i
            '- 2F (x,y) -
            If NagamakechkTo = True Then
                ' This branch mirrors the level 3 handling for Kaidate 2: slot 2 gets unweighted
                ' sums only when some level 2 row had 2 in column 9.
                wCalcNX(2) = SharedState.SumNX(2) + SharedState.SumNXDSub(2)
                wCalcNY(2) = SharedState.SumNY(2) + SharedState.SumNYDSub(2)
                wKeisuM(2) = SharedState.SumYukaMenseki(2) + SharedState.SumKoryoMenseki(2)
            End If
            '- 2F  -
            wCalcNX(1) = (SharedState.SumNX(1) * SharedState.YaneJuryo) + (SharedState.SumNXSub(2) * SharedState.FloorLoad)
            ' Unlike the Kaidate 2 case, slot 1 here has no level 3 term in its moments or in its
            ' area.
            wCalcNY(1) = (SharedState.SumNY(1) * SharedState.YaneJuryo) + (SharedState.SumNYSub(2) * SharedState.FloorLoad)

            ' The Tyoku areas are chosen under the same condition as above: the check is on and no
            ' level 2 row is marked 1.
            If SharedState.TyokuYukaMensekiChk = True Then
                If NagamakechkFrom = True Then
                    wKeisuM(1) = (SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad) + ((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo)
                Else
                    wKeisuM(1) = (SharedState.TyokuYukaMenseki(2) * SharedState.FloorLoad) + ((SharedState.TyokuYukaMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo)
                End If
            Else
                wKeisuM(1) = (SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad) + ((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo)
            End If
        End If
        '- 重心 -
        For i = 1 To 3
            ' Levels with a weighted area of 0 or below are skipped, which avoids dividing by zero
            ' and leaves their JusinX and JusinY unchanged. For example, a moment of 12.5 and an
            ' area of 4 give 12.5*1000/4 = 3125; Fix truncates toward zero, so 1234.9 becomes 1234
            ' and -7.9 becomes -7.
            If wKeisuM(i) > 0 Then
                SharedState.JusinX(i) = Fix(wCalcNX(i) * 1000 / wKeisuM(i))
                SharedState.JusinY(i) = Fix(wCalcNY(i) * 1000 / wKeisuM(i))
            End If
        Next i

        If (SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 1) And (SharedState.SumYukaMenseki(SharedState.Kaisu) <> 0) Then

        End If
    End Sub


End Class

End Namespace
