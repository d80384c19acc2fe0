' Draws a small triangle centred on one segment of the shared CAD data and writes it out as three
' line entries. The row chosen by _rowIndex supplies the endpoints in columns 1 to 4, and column
' 12 picks one of two ways to orient the triangle. The apex sits at the segment's midpoint, and
' the base lies DxfSankakuTakasa back along the segment and is DxfSankakuTeihen wide. Each edge
' goes to the open file _fileNumber as the same label lines, followed by its shifted start and end
' coordinates.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs _rowIndex to name a filled CadData row and _fileNumber to be open for output before
    ''' the call.
    ''' </summary>
    Private Sub WriteBraceTriangleSlanted()
        Dim slope, cosValue, sinValue As Object
        Dim pointX(4), pointY(4) As Object
        ' Mode 4 measures the angle from the y axis; for example, the segment (0,0)-(0,4) gives
        ' apex (0,2) and base corners (±Teihen/2, 2-Takasa).
        If SharedState.CadData(_rowIndex, 12) = 4 Then
            'あり
            pointX(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            pointY(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' The slope is run over rise, so Atan stays inside ±90 degrees and cos is positive,
            ' which puts the base on the lower-y side whatever the endpoint order.
            slope = (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1)) / (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2))
            cosValue = Math.Cos(Math.Atan(CDbl(slope))) : sinValue = Math.Sin(Math.Atan(CDbl(slope)))
            pointX(1) = ((SharedState.DxfSankakuTeihen / 2) * cosValue) - (SharedState.DxfSankakuTakasa * sinValue) + pointX(0)
            pointY(1) = ((-SharedState.DxfSankakuTeihen / 2) * sinValue) - (SharedState.DxfSankakuTakasa * cosValue) + pointY(0) '－が追加
            pointX(2) = ((-SharedState.DxfSankakuTeihen / 2) * cosValue) - (SharedState.DxfSankakuTakasa * sinValue) + pointX(0)
            pointY(2) = ((SharedState.DxfSankakuTeihen / 2) * sinValue) - (SharedState.DxfSankakuTakasa * cosValue) + pointY(0) '-が追加
        ElseIf SharedState.CadData(_rowIndex, 12) = 3 Then
            pointX(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            pointY(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' Mode 3 uses rise over run instead; for example, the segment (0,0)-(4,0) with Teihen
            ' 2 and Takasa 3 gives apex (2,0) and corners (-1,1) and (-1,-1).
            slope = (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2)) / (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1))
            cosValue = Math.Cos(Math.Atan(CDbl(slope))) : sinValue = Math.Sin(Math.Atan(CDbl(slope)))
            ' The base is pushed Takasa back along (cos, sin), and the corners are spread Teihen/2
            ' each way along (-sin, cos), so the base is on the lower-x side.
            pointX(1) = ((-SharedState.DxfSankakuTakasa * cosValue) - ((SharedState.DxfSankakuTeihen / 2) * sinValue)) + pointX(0)
            pointY(1) = ((-SharedState.DxfSankakuTakasa * sinValue) + ((SharedState.DxfSankakuTeihen / 2) * cosValue)) + pointY(0) '+が追加
            pointX(2) = ((-SharedState.DxfSankakuTakasa * cosValue) + ((SharedState.DxfSankakuTeihen / 2) * sinValue)) + pointX(0)
            pointY(2) = ((-SharedState.DxfSankakuTakasa * sinValue) - ((SharedState.DxfSankakuTeihen / 2) * cosValue)) + pointY(0) '-が追加
        End If

        ' First edge runs from the apex to corner 1; each edge repeats the same eight leading
        ' label lines.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' Every coordinate is shifted by the first DxfWidthX/DxfWidthY entry before it is written.
        PrintLine(_fileNumber, pointX(0) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, pointY(0) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, pointX(1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(1) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())
        ' Second edge runs from the apex to corner 2.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, pointX(0) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, pointY(0) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, pointX(2) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())
        ' Third edge joins the two corners and closes the triangle.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, pointX(1) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, pointY(1) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, pointX(2) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())
    End Sub

End Class
End Namespace
