' Works out a drawing rectangle for an attribute from the form's coordinate text boxes, and
' rewrites type codes in the shared CAD table. ComputeBounds reads the base, offset, length and
' change boxes and writes four numbers into _bounds. SharedState.Kijunten picks the anchor point,
' while WWorkLine and WorkSentakuSyile pick the branch. MapCadTypes and MapYukaGoseiTypes walk
' rows 1 to LineCount of SharedState.CadData and replace code 5 in column 7 with a code picked
' from column 0, and in one case column 9. None of the three returns a value, so callers read
' _bounds or CadData afterwards.
Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits Form

    ''' <summary>
    ''' Fills _bounds as two X edges in indexes 0 and 1 and two Y edges in 2 and 3. Each extent
    ''' along an axis is length plus change. Val turns each box into a Double by reading its leading
    ''' digits, and gives 0 for empty or non-numeric text, so a blank field adds nothing. Any
    ''' Kijunten value not listed in the chosen branch leaves _bounds as it was.
    ''' </summary>
    Private Sub ComputeBounds()
        ' WWorkLine = 0 takes the branch that also resets the offset and change boxes at the end.
        ' Any other value only computes bounds and leaves the boxes as typed.
        If StructuralCalc.SharedState.WWorkLine = 0 Then
            '指示線を描画する
            '選択した指示線の切り出し図の場合は、基準点からのオフセットは０、描画位置は０
            If StructuralCalc.SharedState.WorkSentakuSyile = 1 Then
                '切り出し図の場合は選択した基準点から描画する
                Select Case StructuralCalc.SharedState.Kijunten
                    ' Offsets are not read here, and the shape collapses to a line: both X edges
                    ' equal the base. Case 1 runs from base Y minus (length + change) up to base
                    ' Y, so base 100, length 40 and change 10 give Y 50 to 100.
                    Case 1
                        _bounds(0) = Val(TextXCoordBase.Text)
                        _bounds(1) = Val(TextXCoordBase.Text)
                        _bounds(2) = Val(TextYCoordBase.Text) - Val(TextYDirectionLength.Text) - Val(TextYDirectionChange.Text)
                        _bounds(3) = Val(TextYCoordBase.Text)
                    ' Case 2 mirrors case 1 upward, and cases 3 and 4 do the same along X with Y
                    ' fixed at the base. Kijunten 0 or 5 to 8 match no case here, and _bounds
                    ' keeps its previous contents.
                    Case 2
                        _bounds(0) = Val(TextXCoordBase.Text)
                        _bounds(1) = Val(TextXCoordBase.Text)
                        _bounds(2) = Val(TextYCoordBase.Text)
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)
                    Case 3
                        _bounds(0) = Val(TextXCoordBase.Text)
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)
                        _bounds(2) = Val(TextYCoordBase.Text)
                        _bounds(3) = Val(TextYCoordBase.Text)
                    Case 4
                        _bounds(0) = Val(TextXCoordBase.Text) - Val(TextXDirectionLength.Text) - Val(TextXDirectionChange.Text)
                        _bounds(1) = Val(TextXCoordBase.Text)
                        _bounds(2) = Val(TextYCoordBase.Text)
                        _bounds(3) = Val(TextYCoordBase.Text)
                End Select
            Else
                ' Kijunten picks which point of the rectangle sits at base + offset. 0 is the
                ' centre. 1 and 2 are centred in X, with the box below or above in Y. 3 and 4 are
                ' centred in Y, with the box to the right or left. 5 to 8 are the four corners.
                Select Case StructuralCalc.SharedState.Kijunten
                    ' With X base 100, offset 10, length 40 and change 20, the total width is 60,
                    ' so X runs from 110 - 30 = 80 to 110 + 30 = 140. Y is handled the same way
                    ' with its own boxes.
                    Case 0
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    Case 1
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                    Case 2
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)
                    Case 3
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    Case 4
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    ' Cases 5 to 8 each put one corner at base + offset, and extend by the full
                    ' length plus change. 5 spans left and down, 6 left and up, 7 right and up,
                    ' and 8 right and down.
                    Case 5
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                    Case 6
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                    Case 7
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                    Case 8
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                End Select
            End If

            'ワーク線データの入力欄を削除する（オフセットと増減）５
            TextXCoordOffset.Text = StructuralCalc.Messages.idb()
            TextYCoordOffset.Text = StructuralCalc.Messages.idb()

            ' The base and direction length boxes are not reset here and keep their typed values.
            TextXDirectionChange.Text = StructuralCalc.Messages.idb()
            TextYDirectionChange.Text = StructuralCalc.Messages.idb()
        Else
            ' This branch follows the same anchor scheme but never resets the input boxes. Some
            ' cases store the edges in a different order, so _bounds(0) is not always the smaller
            ' X and _bounds(2) is not always the smaller Y.
            Select Case StructuralCalc.SharedState.Kijunten
                Case 0
                    ' The centred case compares the shared WWCoordY1 and WWCoordY2. When Y1 < Y2,
                    ' the X edges are stored smaller first. Otherwise they are swapped, so the 80
                    ' to 140 example gives _bounds(0) = 140 and _bounds(1) = 80. The Y edges are
                    ' the same either way.
                    If StructuralCalc.SharedState.WWCoordY1 < StructuralCalc.SharedState.WWCoordY2 Then
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    Else
                        _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                        _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                        _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    End If
                Case 1
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                Case 2
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text)) / 2
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                Case 3
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                Case 4
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text)) / 2
                Case 5
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                ' Here the Y pair is stored larger first. With Y base 50, no offset and a total of
                ' 30, _bounds(2) = 80 and _bounds(3) = 50, while X extends to the left.
                Case 6
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) - (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                Case 7
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) + (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
                ' Case 8 likewise stores Y larger first: base + offset, then base + offset minus
                ' the total. X extends to the right.
                Case 8
                    _bounds(0) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text)
                    _bounds(1) = Val(TextXCoordBase.Text) + Val(TextXCoordOffset.Text) + (Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text))
                    _bounds(2) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text)
                    _bounds(3) = Val(TextYCoordBase.Text) + Val(TextYCoordOffset.Text) - (Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rewrites column 7 of each CadData row from 1 to LineCount when it holds 5, choosing the new
    ''' code from column 0. Rows with any other column 7 value are left alone, and so is row 0. With
    ''' LineCount 0 or less the loop does not run.
    ''' </summary>
    Private Sub MapCadTypes()
        Dim i As Integer

        For i = 1 To StructuralCalc.SharedState.LineCount
            ' VB's And evaluates both sides, and the test needs column 7 = 5 and column 0 = 4.
            ' Column 9 then picks a range. Below 11 adds 9, so 3 becomes 12. From 11 up to below
            ' 21 adds 39, so 15 becomes 54. Anything else falls to the fixed code 20.
            If StructuralCalc.SharedState.CadData(i, 7) = 5 And StructuralCalc.SharedState.CadData(i, 0) = 4 Then
                ' Column 9 values of 0 or below also fall in this first range, so 0 gives 9.
                If StructuralCalc.SharedState.CadData(i, 9) < 11 Then
                    StructuralCalc.SharedState.CadData(i, 7) = StructuralCalc.SharedState.CadData(i, 9) + 9
                ElseIf StructuralCalc.SharedState.CadData(i, 9) < 21 Then
                    StructuralCalc.SharedState.CadData(i, 7) = StructuralCalc.SharedState.CadData(i, 9) + 39
                Else
                    StructuralCalc.SharedState.CadData(i, 7) = 20
                End If
            ElseIf StructuralCalc.SharedState.CadData(i, 7) = 5 And StructuralCalc.SharedState.CadData(i, 0) = 1 Then
                StructuralCalc.SharedState.CadData(i, 7) = 6
            ElseIf StructuralCalc.SharedState.CadData(i, 7) = 5 And StructuralCalc.SharedState.CadData(i, 0) = 201 Then
                StructuralCalc.SharedState.CadData(i, 7) = 46
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the same code 5 rewrite for two more column 0 values, over rows 1 to LineCount: 13
    ''' becomes 28 and 12 becomes 25. The outer loop repeats the whole pass YukaGoseiCount times. A
    ''' row rewritten on the first pass no longer has 5 in column 7, so later passes change nothing.
    ''' A count of 0 or less means no row is touched.
    ''' </summary>
    Private Sub MapYukaGoseiTypes()
        Dim j, i As Integer

        For j = 1 To StructuralCalc.SharedState.YukaGoseiCount
            For i = 1 To StructuralCalc.SharedState.LineCount
                ' Column 0 values other than 12 and 13 are skipped here, including those
                ' MapCadTypes handles. The two mappers therefore work on different rows and do not
                ' overwrite each other's results, whichever runs first.
                If StructuralCalc.SharedState.CadData(i, 7) = 5 And StructuralCalc.SharedState.CadData(i, 0) = 13 Then
                    'すみ出し
                    StructuralCalc.SharedState.CadData(i, 7) = 28
                ElseIf StructuralCalc.SharedState.CadData(i, 7) = 5 And StructuralCalc.SharedState.CadData(i, 0) = 12 Then
                    '四角複合
                    StructuralCalc.SharedState.CadData(i, 7) = 25
                End If
            Next
        Next
    End Sub
End Class
End Namespace
