' Draws a two-triangle marker on the segment held in the current row of SharedState.CadData and
' writes it to the open output file. The segment's midpoint is the apex shared by both triangles.
' Four base corners sit DxfSankakuTakasa back and forward along the segment and half of
' DxfSankakuTeihen to each side of it, placed using the segment's angle from Atan. Each triangle
' is written as three line records, six in all. Each record is a fixed run of Messages strings
' followed by its start and end coordinates. _rowIndex and _fileNumber must be set, and that file
' open, before the call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub WriteDoubleBraceTrianglesSlanted()
        Dim z As Object
        Dim a As Object
        Dim b As Object
        ' Index 0 of both arrays is the midpoint. Indexes 1 and 2 are one triangle's base corners,
        ' and 3 and 4 are the other's. RtnData1 holds X values and RtnData2 holds Y values.
        Dim RtnData1(4) As Object
        Dim RtnData2(4) As Object

        ' Column 12 chooses how the angle is taken. A value of 4 divides dx by dy, measuring from
        ' the Y axis. A value of 3 divides dy by dx, measuring from the X axis.
        If SharedState.CadData(_rowIndex, 12) = 4 Then

            RtnData1(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            RtnData2(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2

            ' With θ = Atan(dx/dy), (b, a) = (sin θ, cos θ) runs along the segment and (a, −b)
            ' runs across it. Atan only returns −π/2..π/2, so when dy < 0, (b, a) points
            ' backwards. That only swaps the pair 1/2 with 3/4, because the two triangles mirror
            ' each other through the midpoint.
            z = (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1)) / (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2))
            a = Math.Cos(Math.Atan(z))
            b = Math.Sin(Math.Atan(z))

            ' Corners 1 and 2 are the midpoint minus DxfSankakuTakasa along the segment, plus or
            ' minus half DxfSankakuTeihen across it. Example: segment (0,0)–(0,10), Teihen 2,
            ' Takasa 3 gives z 0, a 1, b 0, midpoint (0,5), corner 1 (1,2) and corner 2 (−1,2).
            RtnData1(1) = (SharedState.DxfSankakuTeihen / 2) * a - (SharedState.DxfSankakuTakasa * b) + RtnData1(0)
            RtnData2(1) = -(SharedState.DxfSankakuTeihen / 2) * b - (SharedState.DxfSankakuTakasa * a) + RtnData2(0)

            RtnData1(2) = -((SharedState.DxfSankakuTeihen / 2) * a) - (SharedState.DxfSankakuTakasa * b) + RtnData1(0)
            RtnData2(2) = (SharedState.DxfSankakuTeihen / 2) * b - (SharedState.DxfSankakuTakasa * a) + RtnData2(0)

            ' Corners 3 and 4 flip the sign of the Takasa term, so they land on the far side of
            ' the midpoint. In the example they come out as (1,8) and (−1,8).
            RtnData1(3) = (SharedState.DxfSankakuTeihen / 2) * a + (SharedState.DxfSankakuTakasa * b) + RtnData1(0)
            RtnData2(3) = -(SharedState.DxfSankakuTeihen / 2) * b + (SharedState.DxfSankakuTakasa * a) + RtnData2(0)

            RtnData1(4) = -((SharedState.DxfSankakuTeihen / 2) * a) + (SharedState.DxfSankakuTakasa * b) + RtnData1(0)
            RtnData2(4) = (SharedState.DxfSankakuTeihen / 2) * b + (SharedState.DxfSankakuTakasa * a) + RtnData2(0)

        ElseIf SharedState.CadData(_rowIndex, 12) = 3 Then

            RtnData1(0) = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2
            RtnData2(0) = (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2

            ' Here θ = Atan(dy/dx), so (a, b) runs along the segment and (−b, a) across it. The
            ' corners below use the same construction in this frame.
            z = (SharedState.CadData(_rowIndex, 4) - SharedState.CadData(_rowIndex, 2)) / (SharedState.CadData(_rowIndex, 3) - SharedState.CadData(_rowIndex, 1))
            a = Math.Cos(Math.Atan(z))
            b = Math.Sin(Math.Atan(z))

            ' Example: segment (0,0)–(10,0), Teihen 2, Takasa 3 gives a 1, b 0, midpoint (5,0),
            ' corner 1 (2,1) and corner 2 (2,−1). Corners 3 and 4 come out as (8,1) and (8,−1).
            RtnData1(1) = -(SharedState.DxfSankakuTakasa * a) - (SharedState.DxfSankakuTeihen / 2) * b + RtnData1(0)
            RtnData2(1) = -(SharedState.DxfSankakuTakasa * b) + (SharedState.DxfSankakuTeihen / 2) * a + RtnData2(0)

            RtnData1(2) = -(SharedState.DxfSankakuTakasa * a) + (SharedState.DxfSankakuTeihen / 2) * b + RtnData1(0)
            RtnData2(2) = -(SharedState.DxfSankakuTakasa * b) - (SharedState.DxfSankakuTeihen / 2) * a + RtnData2(0)

            RtnData1(3) = (SharedState.DxfSankakuTakasa * a) - (SharedState.DxfSankakuTeihen / 2) * b + RtnData1(0)
            RtnData2(3) = (SharedState.DxfSankakuTakasa * b) + (SharedState.DxfSankakuTeihen / 2) * a + RtnData2(0)

            RtnData1(4) = (SharedState.DxfSankakuTakasa * a) + (SharedState.DxfSankakuTeihen / 2) * b + RtnData1(0)
            RtnData2(4) = (SharedState.DxfSankakuTakasa * b) - (SharedState.DxfSankakuTeihen / 2) * a + RtnData2(0)

        End If

        ' First record runs from the midpoint to corner 1. Every record writes the same header
        ' strings, then the start X and Y after obv and obw, then the end X and Y after och and
        ' oci, and closes with ocj.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        ' Each coordinate has DxfWidthX(0) or DxfWidthY(0) subtracted before it is written, so all
        ' six records share one origin offset.
        PrintLine(_fileNumber, RtnData1(0) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(0) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(1) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(1) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

        ' Second record runs from the midpoint to corner 2.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        PrintLine(_fileNumber, RtnData1(0) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(0) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(2) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(2) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

        ' Third record closes the first triangle, from corner 1 to corner 2.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        PrintLine(_fileNumber, RtnData1(1) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(1) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(2) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(2) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

        ' Fourth record starts the second triangle, from the midpoint to corner 3.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        PrintLine(_fileNumber, RtnData1(0) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(0) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(3) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(3) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

        ' Fifth record runs from the midpoint to corner 4.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        PrintLine(_fileNumber, RtnData1(0) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(0) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(4) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(4) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

        ' Last record closes the second triangle, from corner 3 to corner 4.
        PrintLine(_fileNumber, Messages.ocb())

        PrintLine(_fileNumber, Messages.occ())

        PrintLine(_fileNumber, Messages.hnl())

        PrintLine(_fileNumber, Messages.ocd())

        PrintLine(_fileNumber, Messages.oce())

        PrintLine(_fileNumber, Messages.ocf())

        PrintLine(_fileNumber, Messages.qjp())

        PrintLine(_fileNumber, Messages.obv())

        PrintLine(_fileNumber, RtnData1(3) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.obw())

        PrintLine(_fileNumber, RtnData2(3) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.och())

        PrintLine(_fileNumber, RtnData1(4) - SharedState.DxfWidthX(0))

        PrintLine(_fileNumber, Messages.oci())

        PrintLine(_fileNumber, RtnData2(4) - SharedState.DxfWidthY(0))

        PrintLine(_fileNumber, Messages.ocj())

    End Sub

End Class
End Namespace
