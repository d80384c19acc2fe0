' Writes two small symbols for the current CAD row into the open output file: a cross of two
' perpendicular segments centred on the row's segment midpoint, and a triangle hung below a point
' on the row. Both methods read coordinates from SharedState.CadData at _rowIndex. They subtract
' the shared DxfWidthX(0) and DxfWidthY(0) offsets from every coordinate. Each segment is written
' as the same fixed run of Messages records with its four coordinates interleaved. _rowIndex must
' be set and the file behind _fileNumber already open, since PrintLine writes straight to that
' file number.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form
    '-------------------------------------------------------------------------------
    '　尺取象形表示　［DrawCir6]
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    '　以下２つは60°の場合の1/2　ダイアグラム表示関連
    '-------------------------------------------------------------------------------
    Private Sub WriteAngledCenterCross()
        ' Column 12 picks the tilt measure: 4 measures it against the Y axis, 3 against the X
        ' axis. Either way the result is four points 100√2 (about 141.4) from the midpoint, paired
        ' into two perpendicular segments through it.
        Dim asinkaku, cosKaku, sinKaku As Object
        Dim da(4), dy(4) As Object
        ' Columns 1-2 and 3-4 hold the segment's end points; da(0) and dy(0) become their
        ' midpoint.
        If SharedState.CadData(_rowIndex, 12) = 4 Then
            da(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            dy(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' The ratio is X change over Y change, so Atan keeps the angle between -90° and 90°
            ' and its cosine positive. A vertical segment gives 0, cos 1, sin 0.
            asinkaku = (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1)) / (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2))
            cosKaku = Math.Cos(Math.Atan(asinkaku))
            sinKaku = Math.Sin(Math.Atan(asinkaku))
            ' With cos 1 and sin 0 the offsets are (100,-100), (-100,-100), (100,100) and
            ' (-100,100), an X at 45°. Points 1 and 4, and points 3 and 2, are mirror images
            ' through the midpoint.
            da(1) = 100 * cosKaku - 100 * sinKaku + da(0)
            dy(1) = -100 * sinKaku - 100 * cosKaku + dy(0)
            da(2) = -100 * cosKaku - 100 * sinKaku + da(0)
            dy(2) = 100 * sinKaku - 100 * cosKaku + dy(0)
            da(3) = 100 * cosKaku + 100 * sinKaku + da(0)
            dy(3) = -100 * sinKaku + 100 * cosKaku + dy(0)
            da(4) = -100 * cosKaku + 100 * sinKaku + da(0)
            dy(4) = 100 * sinKaku + 100 * cosKaku + dy(0)
        ElseIf SharedState.CadData(_rowIndex, 12) = 3 Then
            da(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            dy(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' Here the ratio is Y change over X change. A horizontal segment gives 0, and the
            ' offsets become (-100,100), (-100,-100), (100,100) and (100,-100), again opposite in
            ' pairs.
            asinkaku = (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2)) / (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1))
            cosKaku = Math.Cos(Math.Atan(asinkaku))
            sinKaku = Math.Sin(Math.Atan(asinkaku))
            da(1) = -100 * cosKaku - 100 * sinKaku + da(0)
            dy(1) = -100 * sinKaku + 100 * cosKaku + dy(0)
            da(2) = -100 * cosKaku + 100 * sinKaku + da(0)
            dy(2) = -100 * sinKaku - 100 * cosKaku + dy(0)
            da(3) = 100 * cosKaku - 100 * sinKaku + da(0)
            dy(3) = 100 * sinKaku + 100 * cosKaku + dy(0)
            da(4) = 100 * cosKaku + 100 * sinKaku + da(0)
            dy(4) = 100 * sinKaku - 100 * cosKaku + dy(0)
        End If

        ' First arm, from point 1 to point 4. The seven header records are the same for every
        ' segment written here.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        ' The same origin shift applies to every point, so the cross keeps its shape.
        PrintLine(_fileNumber, da(1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, dy(1) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, da(4) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, dy(4) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj)

        ' Second arm, from point 3 to point 2. It is perpendicular to the first because (cos-sin,
        ' -(sin+cos)) and (cos+sin, cos-sin) have a zero dot product.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, da(3) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, dy(3) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, da(2) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, dy(2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj)

    End Sub
    ''' <summary>
    ''' Apex at column 1's X, halfway between columns 2 and 4 in Y; column 3 is not read. With
    ''' column 1 = 500, columns 2 and 4 = 0 and 1000, base 60, height 40 and zero offsets, the apex
    ''' is (500,500) and the base corners are (470,460) and (530,460).
    ''' </summary>
    Private Sub WriteBraceTriangleVertical()
        Dim dy As Object
        dy = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        ' Left side runs from the apex down to a corner half the base width to the left.
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj)

        ' Right side mirrors the left one.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj)

        ' The base joins both corners at one Y, closing the outline.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, dy - SharedState.DxfWidthY(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.ocj)
    End Sub

End Class
End Namespace
