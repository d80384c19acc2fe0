' Decides what marker to draw for one row of SharedState.CadData at _rowIndex, and writes a centre
' circle or centre cross for that row as text lines to the file open as _fileNumber. ProcessCadRow
' reads the row's type codes and endpoints and sends control to one writer method. Each writer
' shown computes the row's midpoint and prints fixed Messages lines mixed with coordinates shifted
' by DxfWidthX(0) and DxfWidthY(0). _rowIndex must be set and the file open before ProcessCadRow
' runs. RecordCurrentPair separately keeps a duplicate-free, 1-based table of
' FirstValue/SecondValue pairs in Cells.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RowCount is the number of filled Cells rows; pairs live in rows 1 to RowCount, column 0
    ''' holding FirstValue and column 1 holding SecondValue.
    ''' </summary>
    Dim RowCount, FirstValue, SecondValue As Object
    ''' <summary>
    ''' Only ever set True in this code, when a pair is added or the 2000-row limit is hit; a
    ''' duplicate leaves it unchanged.
    ''' </summary>
    Dim IsFinished As Boolean
    Private Sub RecordCurrentPair()

        ' The first pair goes straight into row 1 with no duplicate check, because the table is
        ' empty.
        If RowCount = 0 Then
            IsFinished = True
            RowCount = 1
            Cells(RowCount, 0) = FirstValue
            Cells(RowCount, 1) = SecondValue
        Else
            ' Once 2000 pairs are stored, every further pair is dropped, new or not, yet
            ' IsFinished still becomes True.
            If RowCount = 2000 Then
                IsFinished = True
                Exit Sub
            End If
            ' Linear scan of all stored rows; a pair counts as present only when both values match
            ' the same row, and a match returns before RowCount or IsFinished change.
            For key As Integer = 1 To RowCount
                If FirstValue = Cells(key, 0) And SecondValue = Cells(key, 1) Then
                    '既に存在する
                    Exit Sub

                End If
            Next key
            '新規追加
            IsFinished = True
            RowCount = RowCount + 1
            Cells(RowCount, 0) = FirstValue
            Cells(RowCount, 1) = SecondValue
        End If


    End Sub

    Private Sub ProcessCadRow()

        ' With Kaidate equal to 2, nothing is written for any row.
        If SharedState.Kaidate = 2 Then
            Exit Sub
        End If

        ' When KanaKeisanCHK is 0, only the element's column 14 setting decides the symbol;
        ' otherwise the element's name text and the row's column 13 code are checked as well.
        If SharedState.KanaKeisanCHK = 0 Then

            ' Val turns column 20 into a number; only rows where it gives 0 get a symbol.
            If Val(SharedState.CadData(_rowIndex, 20)) = 0 Then
                ' Column 9 holds a 1-based element number, so 3 reads KabeYoso row 2; column 14
                ' equal to 1 gives a circle, 2 gives a cross, and any other value draws nothing.
                If SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 14) = 1 Then    '横幅指定のみ
                    WriteCenterCircle() '2017/04/01
                ElseIf SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 14) = 2 Then    '縦幅指定のみ
                    'どっちが縦か判定する
                    If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then

                        ' Equal columns 1 and 3 (same X) mean a vertical segment, and equal
                        ' columns 2 and 4 (same Y) a horizontal one; both use the upright cross,
                        ' and only slanted segments use the angled one.
                        WriteCenterCross() '2017/04/01
                    ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then

                        WriteCenterCross() '2017/04/01
                    Else
                        WriteAngledCenterCross() '2017/04/01
                    End If

                End If
            End If

        Else    '要素間幅も指定する

            If Val(SharedState.CadData(_rowIndex, 20)) = 0 Then

                ' Elements whose KabeYoso column 1 text contains either message string get the
                ' same circle or cross choice as above; all others fall through to the column 13
                ' codes.
                If InStr(SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 1), Messages.ixm()) > 0 Or InStr(SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 1), Messages.ixn()) > 0 Then


                    If SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 14) = 1 Then

                        WriteCenterCircle() '2017/04/01
                    ElseIf SharedState.KabeYoso(Val(SharedState.CadData(_rowIndex, 9)) - 1, 14) = 2 Then

                        If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then

                            WriteCenterCross() '2017/04/01
                        ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then

                            WriteCenterCross() '2017/04/01
                        Else
                            WriteAngledCenterCross() '2017/04/01
                        End If

                    End If


                ElseIf SharedState.CadData(_rowIndex, 13) = 1 Or SharedState.CadData(_rowIndex, 13) = 4 Or SharedState.CadData(_rowIndex, 13) = 7 Then
                    ' Column 13 codes 1, 4 and 7 select the single triangle, 2, 5 and 8 the
                    ' mirrored one, 3, 6 and 9 the double one; other codes draw nothing. Each
                    ' group again splits into vertical, horizontal and slanted.
                    If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then

                        WriteBraceTriangleVertical() '2017/04/01
                    ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then

                        WriteBraceTriangleHorizontal() '2017/04/01
                    Else
                        WriteBraceTriangleSlanted() '2017/04/01
                    End If

                ElseIf SharedState.CadData(_rowIndex, 13) = 2 Or SharedState.CadData(_rowIndex, 13) = 5 Or SharedState.CadData(_rowIndex, 13) = 8 Then
                    If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then

                        WriteMirroredBraceTriangleVertical() '2017/04/01
                    ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then

                        WriteMirroredBraceTriangleHorizontal() '2017/04/01
                    Else
                        WriteMirroredBraceTriangleSlanted() '2017/04/01
                    End If

                ElseIf SharedState.CadData(_rowIndex, 13) = 3 Or SharedState.CadData(_rowIndex, 13) = 6 Or SharedState.CadData(_rowIndex, 13) = 9 Then
                    If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then

                        WriteDoubleBraceTrianglesVertical() '2017/04/01
                    ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then

                        WriteDoubleBraceTrianglesHorizontal() '2017/04/01
                    Else
                        WriteDoubleBraceTrianglesSlanted() '2017/04/01
                    End If

                End If

            End If

        End If


    End Sub

    Private Sub WriteCenterCircle()
        Dim X1, Y1 As Object

        ' Columns 1 and 3 are the segment's X ends and 2 and 4 its Y ends, so 0 and 1000 give a
        ' midpoint X of 500.
        X1 = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
        Y1 = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
        PrintLine(_fileNumber, Messages.ocy())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' Each coordinate is written relative to DxfWidthX(0) or DxfWidthY(0); with an X offset of
        ' 200, a midpoint of 500 is written as 300.
        PrintLine(_fileNumber, X1 - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, Y1 - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, Messages.odd())
        PrintLine(_fileNumber, Messages.ocj())

    End Sub

    Private Sub WriteCenterCross()
        Dim X1, Y1 As Object

        X1 = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
        Y1 = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' The first stroke runs from 100 up-right of the midpoint to 100 down-left of it; for a
        ' shifted midpoint (500, 300) that is (600, 400) to (400, 200).
        PrintLine(_fileNumber, X1 - SharedState.DxfWidthX(0) + 100)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, Y1 - SharedState.DxfWidthY(0) + 100)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, X1 - SharedState.DxfWidthX(0) - 100)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, Y1 - SharedState.DxfWidthY(0) - 100)
        PrintLine(_fileNumber, Messages.ocj())

        ' The second stroke is the other diagonal, (400, 400) to (600, 200) in the same example,
        ' so the two strokes form an X 200 units wide.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, X1 - SharedState.DxfWidthX(0) - 100)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, Y1 - SharedState.DxfWidthY(0) + 100)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, X1 - SharedState.DxfWidthX(0) + 100)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, Y1 - SharedState.DxfWidthY(0) - 100)
        PrintLine(_fileNumber, Messages.ocj())

    End Sub

End Class
End Namespace
