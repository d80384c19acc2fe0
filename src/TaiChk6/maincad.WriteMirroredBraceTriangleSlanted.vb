' Draws a triangle marker at the midpoint of one segment and writes its outline as three line
' records to an already open output file. The segment's end points come from columns 1 to 4 of the
' SharedState.CadData row selected by _rowIndex, and column 12 of that row chooses between two
' ways of working out the segment's angle. Triangle size comes from DxfSankakuTeihen, the base
' width, and DxfSankakuTakasa, the height. Every written coordinate is shifted by DxfWidthX(0) and
' DxfWidthY(0).
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 0 holds the apex at the segment midpoint, and indexes 3 and 4 hold the base corners.
    ''' The caller must set _rowIndex and open _fileNumber first.
    ''' </summary>
    Private Sub WriteMirroredBraceTriangleSlanted()
        Dim slope, cosValue, sinValue As Object
        Dim pointX(4), pointY(4) As Object
        If SharedState.CadData(_rowIndex, 12) = 4 Then
            pointX(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            pointY(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' Divides by the Y difference, so the angle is measured from the Y axis. Atan keeps
            ' cosValue positive, so the triangle opens toward larger Y.
            slope = (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1)) / _
                (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2))
            cosValue = Math.Cos(Math.Atan(slope))
            sinValue = Math.Sin(Math.Atan(slope))
            ' Both corners lie Takasa along the segment from the apex, offset by plus or minus
            ' half of Teihen across it.
            pointX(3) = SharedState.DxfSankakuTeihen / 2 * cosValue + SharedState.DxfSankakuTakasa * sinValue + pointX(0)
            pointY(3) = -SharedState.DxfSankakuTeihen / 2 * sinValue + SharedState.DxfSankakuTakasa * cosValue + pointY(0)
            pointX(4) = -SharedState.DxfSankakuTeihen / 2 * cosValue + SharedState.DxfSankakuTakasa * sinValue + pointX(0)
            pointY(4) = SharedState.DxfSankakuTeihen / 2 * sinValue + SharedState.DxfSankakuTakasa * cosValue + pointY(0)
        ElseIf SharedState.CadData(_rowIndex, 12) = 3 Then
            pointX(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            pointY(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2
            ' Divides by the X difference instead, so the triangle opens toward larger X. For
            ' example, with ends (0,0) and (10,0) the slope is 0, cos is 1 and sin is 0, giving
            ' corners (5+Takasa, Teihen/2) and (5+Takasa, -Teihen/2).
            slope = (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2)) / _
                (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1))
            cosValue = Math.Cos(Math.Atan(slope))
            sinValue = Math.Sin(Math.Atan(slope))
            pointX(3) = SharedState.DxfSankakuTakasa * cosValue - SharedState.DxfSankakuTeihen / 2 * sinValue + pointX(0)
            pointY(3) = SharedState.DxfSankakuTakasa * sinValue + SharedState.DxfSankakuTeihen / 2 * cosValue + pointY(0)
            pointX(4) = SharedState.DxfSankakuTakasa * cosValue + SharedState.DxfSankakuTeihen / 2 * sinValue + pointX(0)
            pointY(4) = SharedState.DxfSankakuTakasa * sinValue - SharedState.DxfSankakuTeihen / 2 * cosValue + pointY(0)
        End If
        ' First line record, running from the apex to corner 3. Each record repeats the same
        ' header lines and then prints the start X and Y and the end X and Y, each after its own
        ' label.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' Subtracting the first DxfWidth entries moves the point into the output's coordinate
        ' frame.
        PrintLine(_fileNumber, pointX(0) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, pointY(0) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, pointX(3) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(3) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())
        ' Second record, running from the apex to corner 4.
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
        PrintLine(_fileNumber, pointX(4) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(4) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())

        ' Third record, running from corner 3 to corner 4. It closes the base so that the three
        ' records outline the whole triangle.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, pointX(3) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, pointY(3) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, pointX(4) - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, pointY(4) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.ocj())
    End Sub
End Class
End Namespace
