' Writes two triangles that share one apex to the output file open as _fileNumber, one pointing
' left and one pointing right. Each of the six blocks writes the same fixed run of Messages
' strings, then four numbers, each after its own marker: an x and y pair and then a second x and y
' pair, all shifted by DxfWidthX(0) and DxfWidthY(0). _fileNumber must already be open for output
' and _rowIndex must name a valid row of SharedState.CadData before this runs.
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Takes the apex x from plateCenter and the apex y from column 2 of the current row, the depth
    ''' from DxfSankakuTakasa and the base length from DxfSankakuTeihen, and writes each triangle as
    ''' three segments.
    ''' </summary>
    Private Sub WriteDoubleBraceTrianglesHorizontal()
        '基本寸法
        '底板の中心 = (角パイプの幅 + 角パイプの幅) ÷ ２
        Dim plateCenter As Object = (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2

        '	①
        PrintLine(_fileNumber, Messages.ocb())
        ' plateCenter is declared As Object, so every sum below that uses it is late bound at run
        ' time instead of typed arithmetic.
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' First pair is the shared apex; worked example with columns 1 and 3 at 100 and 300,
        ' DxfWidthX(0) at 50 and DxfWidthY(0) at 20, column 2 at 80: apex x = 200 - 50 = 150, apex
        ' y = 80 - 20 = 60.
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        ' Left triangle's base lies one depth to the left of the apex; with a depth of 40 the
        ' example gives 150 - 40 = 110.
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        ' Upper end of the left base is half the base length above the apex; with a base of 30
        ' this gives 60 + 15 = 75.
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) + (SharedState.DxfSankakuTeihen / 2))
        PrintLine(_fileNumber, Messages.ocj())

        '	②
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        ' Same apex and same x as the segment above, but the y is half the base below the apex,
        ' giving 45 in the example, so the two sides spread symmetrically.
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) - (SharedState.DxfSankakuTeihen / 2))
        PrintLine(_fileNumber, Messages.ocj())

        '	③
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' Closes the left triangle with a vertical base from (110, 45) to (110, 75) in the
        ' example, joining the free ends of the two sides above.
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) - (SharedState.DxfSankakuTeihen / 2))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) - SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) + (SharedState.DxfSankakuTeihen / 2))
        PrintLine(_fileNumber, Messages.ocj())

        '	④
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        ' Right triangle mirrors the left one by adding the depth, so the base x is 150 + 40 = 190
        ' in the example.
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) + (SharedState.DxfSankakuTeihen / 2))
        PrintLine(_fileNumber, Messages.ocj())

        '	⑤
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        ' Division binds tighter than subtraction, so this matches the parenthesised form in the
        ' left triangle and again gives 45.
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.ocj())

        '	⑥
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hnl())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.qjp())
        PrintLine(_fileNumber, Messages.obv())
        ' Closes the right triangle with a vertical base from (190, 45) to (190, 75), reusing the
        ' same half-base offsets as the left base.
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) - SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, plateCenter - SharedState.DxfWidthX(0) + SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) + SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.ocj())
    End Sub
End Class
End Namespace
