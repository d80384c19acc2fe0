' Writes label and line records to the file open under _fileNumber, one value per line, reading
' rows from the shared CadData table. The two label writers find a shape's rows by shape number in
' column 9, the current _attemptCount in column 8 and a row kind in column 0. They place the label
' text at the shape's center and skip a shape whose flag in column 14 is 1. The other methods
' write fixed opening and closing sequences and a pair of points set from _baseValue and _baseX.
' Each method only appends to the file, so the caller's order of calls sets the order of records.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Untyped, so it is an Object; WriteFooterBlock writes it in place of Messages.П whenever
    ''' DxfCADType is not 0.
    ''' </summary>
    Dim _labelText

    ''' <summary>
    ''' Rescans every CadData row once per shape number, so the work grows as Kaku4Count times
    ''' LineCount. Kind 2 rows are treated as segments with x1, y1, x2, y2 in columns 1 to 4. The
    ''' first four matching rows are merged into one bounding box held in the shared WCoord fields.
    ''' The label is written only when the fourth row arrives, so a shape with fewer than four rows
    ''' writes nothing, and a fifth or later row is ignored.
    ''' </summary>
    Private Sub WriteKaku4Records()
        Dim lineIndex As Integer
        Dim shapeIndex As Integer
        Dim pointCount As Integer
        Dim labelString As String
        labelString = ""
        ' And evaluates both comparisons; if either count is 0 nothing is written.
        If SharedState.LineCount > 0 And SharedState.Kaku4Count > 0 Then
            For shapeIndex = 1 To SharedState.Kaku4Count
                ' Reset for each shape so its first matching row starts a fresh box instead of
                ' extending the previous shape's box.
                pointCount = 0
                For lineIndex = 1 To SharedState.LineCount

                    ' Rows from any other attempt number or row kind are passed over without
                    ' affecting the count.
                    If SharedState.CadData(lineIndex, 9) = shapeIndex And SharedState.CadData(lineIndex, 8) = _attemptCount And SharedState.CadData(lineIndex, 0) = 2 Then
                        pointCount = pointCount + 1
                        ' The first segment seeds the box, ordering each axis so X1 <= X2 and Y1
                        ' <= Y2 whichever way the segment runs.
                        If pointCount = 1 Then
                            If SharedState.CadData(lineIndex, 1) <= SharedState.CadData(lineIndex, 3) Then
                                SharedState.WCoordX1 = SharedState.CadData(lineIndex, 1)
                                SharedState.WCoordX2 = SharedState.CadData(lineIndex, 3)
                            Else
                                SharedState.WCoordX2 = SharedState.CadData(lineIndex, 1)
                                SharedState.WCoordX1 = SharedState.CadData(lineIndex, 3)
                            End If
                            If SharedState.CadData(lineIndex, 2) <= SharedState.CadData(lineIndex, 4) Then
                                SharedState.WCoordY1 = SharedState.CadData(lineIndex, 2)
                                SharedState.WCoordY2 = SharedState.CadData(lineIndex, 4)
                            Else
                                SharedState.WCoordY2 = SharedState.CadData(lineIndex, 2)
                                SharedState.WCoordY1 = SharedState.CadData(lineIndex, 4)
                            End If
                        ElseIf pointCount = 2 Or pointCount = 3 Or pointCount = 4 Then
                            ' Later segments can only widen the box: on each axis the smaller end
                            ' is tested against the minimum and the larger end against the
                            ' maximum.
                            If SharedState.CadData(lineIndex, 1) <= SharedState.CadData(lineIndex, 3) Then
                                If SharedState.WCoordX1 > SharedState.CadData(lineIndex, 1) Then
                                    SharedState.WCoordX1 = SharedState.CadData(lineIndex, 1)
                                End If
                                If SharedState.WCoordX2 < SharedState.CadData(lineIndex, 3) Then
                                    SharedState.WCoordX2 = SharedState.CadData(lineIndex, 3)
                                End If
                            Else
                                If SharedState.WCoordX1 > SharedState.CadData(lineIndex, 3) Then
                                    SharedState.WCoordX1 = SharedState.CadData(lineIndex, 3)
                                End If
                                If SharedState.WCoordX2 < SharedState.CadData(lineIndex, 1) Then
                                    SharedState.WCoordX2 = SharedState.CadData(lineIndex, 1)
                                End If
                            End If

                            If SharedState.CadData(lineIndex, 2) <= SharedState.CadData(lineIndex, 4) Then
                                If SharedState.WCoordY1 > SharedState.CadData(lineIndex, 2) Then
                                    SharedState.WCoordY1 = SharedState.CadData(lineIndex, 2)
                                End If
                                If SharedState.WCoordY2 < SharedState.CadData(lineIndex, 4) Then
                                    SharedState.WCoordY2 = SharedState.CadData(lineIndex, 4)
                                End If
                            Else
                                If SharedState.WCoordY1 > SharedState.CadData(lineIndex, 4) Then
                                    SharedState.WCoordY1 = SharedState.CadData(lineIndex, 4)
                                End If
                                If SharedState.WCoordY2 < SharedState.CadData(lineIndex, 2) Then
                                    SharedState.WCoordY2 = SharedState.CadData(lineIndex, 2)
                                End If
                            End If
                            ' Example: box X 0 to 1000, Y 0 to 600, label "A1" gives origin X =
                            ' 500 - DxfWidthX(0) - 200 and origin Y = 300 - DxfWidthY(0) - 125.
                            If pointCount = 4 Then
                                labelString = SharedState.CadData(lineIndex, 5)
                                ' Stored in shared state, so the last shape's flag is still set
                                ' after this method returns.
                                SharedState.SitumeiHyoji = SharedState.CadData(lineIndex, 14)
                                ' Continue For moves to the next lineIndex, and since pointCount
                                ' has already reached 4, no later row of this shape writes
                                ' anything, so the whole shape is skipped.
                                If SharedState.SitumeiHyoji = 1 Then Continue For
                                ' PrintLine writes its argument and a line end to the file
                                ' numbered _fileNumber, which must already be open; numbers are
                                ' written as text.
                                PrintLine(_fileNumber, Messages.ocv)
                                PrintLine(_fileNumber, Messages.occ)
                                PrintLine(_fileNumber, Messages.lgs)
                                PrintLine(_fileNumber, Messages.ocf)
                                PrintLine(_fileNumber, Messages.ocw)
                                PrintLine(_fileNumber, Messages.obv)
                                ' Centers the text horizontally by treating each character as 200
                                ' units wide, then shifts by the DxfWidthX(0) offset.
                                PrintLine(_fileNumber, ((SharedState.WCoordX1 + SharedState.WCoordX2) / 2 - SharedState.DxfWidthX(0) - (Len(labelString) * 200) / 2))  'ORIGIN X
                                PrintLine(_fileNumber, Messages.obw)
                                ' A fixed 125 lowers the text around the center, on top of the
                                ' DxfWidthY(0) offset.
                                PrintLine(_fileNumber, ((SharedState.WCoordY1 + SharedState.WCoordY2) / 2 - SharedState.DxfWidthY(0) - 125))  'ORIGIN Y

                                PrintLine(_fileNumber, Messages.obx)
                                PrintLine(_fileNumber, Messages.ocx)
                                PrintLine(_fileNumber, Messages.obz)
                                PrintLine(_fileNumber, labelString)
                                PrintLine(_fileNumber, Messages.oct)
                                ' Only DxfCADType 0 writes Messages.П here; any other value writes
                                ' Messages.jvu.
                                If SharedState.DxfCADType = 0 Then
                                    PrintLine(_fileNumber, Messages.П)
                                Else
                                    PrintLine(_fileNumber, Messages.jvu)
                                End If
                                PrintLine(_fileNumber, Messages.ocu)
                                PrintLine(_fileNumber, Messages.П)
                                PrintLine(_fileNumber, Messages.ocj)
                            End If

                        End If

                    End If

                Next lineIndex

            Next shapeIndex

        End If
    End Sub

    ''' <summary>
    ''' Follows the same scan as WriteKaku4Records, but on kind 5 rows, each giving one point in
    ''' columns 1 and 2. The label is placed at the mean of the first three points and written when
    ''' the third arrives, so a shape with fewer than three rows writes nothing and later rows are
    ''' ignored.
    ''' </summary>
    Private Sub WriteKaku3Records()
        Dim lineIndex As Integer, shapeIndex As Integer, pointCount As Integer
        Dim labelString As String
        Dim pointX() As Object, pointY() As Object
        labelString = ""
        ' ReDim with bound 4 gives indices 0 through 4.
        ReDim pointX(4)
        ReDim pointY(4)
        ' A negative count also writes nothing, because a For loop from 1 to a value below 1 never
        ' runs.
        If SharedState.LineCount <> 0 And SharedState.Kaku3Count <> 0 Then
            For shapeIndex = 1 To SharedState.Kaku3Count
                pointCount = 0
                For lineIndex = 1 To SharedState.LineCount
                    If SharedState.CadData(lineIndex, 9) = shapeIndex And SharedState.CadData(lineIndex, 8) = _attemptCount And SharedState.CadData(lineIndex, 0) = 5 Then
                        pointCount = pointCount + 1
                        If pointCount = 1 Then
                            pointX(0) = SharedState.CadData(lineIndex, 1)
                            pointY(0) = SharedState.CadData(lineIndex, 2)
                            pointX(3) = SharedState.CadData(lineIndex, 1)
                            pointY(3) = SharedState.CadData(lineIndex, 2)
                        ElseIf pointCount = 2 Then
                            pointX(1) = SharedState.CadData(lineIndex, 1)
                            pointY(1) = SharedState.CadData(lineIndex, 2)
                        ElseIf pointCount = 3 Then
                            pointX(2) = SharedState.CadData(lineIndex, 1)
                            pointY(2) = SharedState.CadData(lineIndex, 2)
                            labelString = SharedState.CadData(lineIndex, 5)
                            SharedState.SitumeiHyoji = SharedState.CadData(lineIndex, 14)
                            ' As in WriteKaku4Records, this skips the rest of the shape because
                            ' pointCount is already past 3.
                            If SharedState.SitumeiHyoji = 1 Then Continue For
                            PrintLine(_fileNumber, Messages.ocv)
                            PrintLine(_fileNumber, Messages.occ)
                            PrintLine(_fileNumber, Messages.lgs)
                            PrintLine(_fileNumber, Messages.ocf)
                            PrintLine(_fileNumber, Messages.ocw)
                            PrintLine(_fileNumber, Messages.obv)
                            ' Example: points (0,0), (300,0), (0,600) with label "AB" give X = 100
                            ' - DxfWidthX(0) - 200 and Y = 200 - DxfWidthY(0) - 125.
                            PrintLine(_fileNumber, ((pointX(0) + pointX(1) + pointX(2)) / 3 - SharedState.DxfWidthX(0) - (Len(labelString) * 200) / 2))  'ORIGIN X
                            PrintLine(_fileNumber, Messages.obw)
                            PrintLine(_fileNumber, ((pointY(0) + pointY(1) + pointY(2)) / 3 - SharedState.DxfWidthY(0) - 125))  'ORIGIN Y
                            PrintLine(_fileNumber, Messages.obx)
                            PrintLine(_fileNumber, Messages.ocx)
                            PrintLine(_fileNumber, Messages.obz)
                            PrintLine(_fileNumber, labelString)
                            PrintLine(_fileNumber, Messages.oct)

                            If SharedState.DxfCADType = 0 Then
                                PrintLine(_fileNumber, Messages.П)
                            Else
                                PrintLine(_fileNumber, Messages.jvu)
                            End If

                            PrintLine(_fileNumber, Messages.ocu)
                            PrintLine(_fileNumber, Messages.П)
                            PrintLine(_fileNumber, Messages.ocj)
                        End If
                    End If
                Next lineIndex
            Next shapeIndex
        End If

    End Sub


    ''' <summary>
    ''' Writes the same first five lines as each label record, except that the third is Messages.hrm
    ''' instead of Messages.lgs.
    ''' </summary>
    Private Sub WriteHeaderBlock()

        PrintLine(_fileNumber, Messages.ocv)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrm)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocw)

    End Sub

    ''' <summary>
    ''' Matches the last five lines of a label record, except that a non-zero DxfCADType writes
    ''' _labelText where the label writers write Messages.jvu.
    ''' </summary>
    Private Sub WriteFooterBlock()
        PrintLine(_fileNumber, Messages.oct)
        If SharedState.DxfCADType = 0 Then
            PrintLine(_fileNumber, Messages.П)
        Else
            PrintLine(_fileNumber, _labelText)
        End If
        PrintLine(_fileNumber, Messages.ocu)
        PrintLine(_fileNumber, Messages.П)
        PrintLine(_fileNumber, Messages.ocj)
    End Sub

    ''' <summary>
    ''' Writes two points sharing the Y value _baseX, the second 18100 units past the first in X,
    ''' framed by fixed Messages lines.
    ''' </summary>
    Private Sub WriteTitleBlockA()
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)

        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ock)
        PrintLine(_fileNumber, Messages.obv)


        PrintLine(_fileNumber, _baseValue)  'ORIGIN X
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)  'ORIGIN Y
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 18100)  'ORIGIN X
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)  'ORIGIN Y

        PrintLine(_fileNumber, Messages.ocj)
    End Sub
    ''' <summary>
    ''' Identical to WriteTitleBlockA except that its seventh line is Messages.ocg instead of
    ''' Messages.ock.
    ''' </summary>
    Private Sub WriteTitleBlockB()
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hrj)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)

        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.ocg)
        PrintLine(_fileNumber, Messages.obv)


        PrintLine(_fileNumber, _baseValue)  'ORIGIN X
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, _baseX)  'ORIGIN Y
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, _baseValue + 18100)  'ORIGIN X
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, _baseX)  'ORIGIN Y

        PrintLine(_fileNumber, Messages.ocj)
    End Sub

End Class
End Namespace
