' Writes six straight segments to the open file `_fileNumber`, forming two isosceles triangles
' that meet tip to tip at one point. That point sits at column 1 of the current `_rowIndex` row of
' `SharedState.CadData`, shifted by the `DxfWidthX(0)` and `DxfWidthY(0)` offsets. Each segment is
' a fixed run of `Messages` strings followed by alternating label strings and four numbers: start
' X, start Y, end X and end Y. The caller must open `_fileNumber` and set `_rowIndex` before the
' call, because both are read but never set here.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' The output is sequential text, so the order of every `PrintLine` matters. A segment is only
    ''' readable if its eight header strings and its four labelled coordinates stay together in this
    ''' exact order.
    ''' </summary>
    Private Sub WriteDoubleBraceTrianglesVertical()
        ' Columns 2 and 4 are averaged, so with values 40 and 60 `middleY` is 50. `middleY` is
        ' declared `Object`, so the arithmetic on it below is resolved at run time.
        Dim middleY As Object = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
        '↑補正を使用するTATEKNの上下片の中間寸法を保持
        PrintLine(_fileNumber, Messages.ocb())
        ' The same eight strings open every segment in this method. If this header sequence
        ' changes, all six copies must change the same way.
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' The shared apex X is column 1 minus the X offset. For example, 100 − 10 = 90.
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        ' The first segment runs from the apex down-left by half the base (`DxfSankakuTeihen`).
        ' With a base of 8, the end X is 90 − 4 = 86.
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        ' Subtracting `DxfSankakuTakasa` puts the lower triangle below the apex. With Y offset 5
        ' and height 6, the end Y is 50 − 5 − 6 = 39.
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        ' The second segment mirrors the first to the right. Its end X is 90 + 4 = 94, at the same
        ' lowered Y.
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj())

        ' The third segment is the lower base. It joins the two free ends, (86,39) and (94,39),
        ' which closes the lower triangle.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj())

        ' The next three segments repeat the lower triangle with the height added instead of
        ' subtracted. This yields the upper triangle that shares the apex.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        ' Adding the height moves the end point above the apex. With the sample numbers, the end Y
        ' is 45 + 6 = 51.
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj())

        ' The last segment is the upper base, running from (86,51) to (94,51). Together with the
        ' segments at 62 and 79, it closes the upper triangle.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, middleY - SharedState.DxfWidthY(0) + SharedState.DxfSankakuTakasa)
        ' Each segment ends with this closing string. The method has no branches, so every call
        ' emits exactly six segments.
        PrintLine(_fileNumber, Messages.ocj())
    End Sub

End Class
End Namespace
