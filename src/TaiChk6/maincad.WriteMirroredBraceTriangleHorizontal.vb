' Writes three segments to the open output file `_fileNumber` for the current row `_rowIndex` of
' `CadData`. Each segment is the same fixed run of `Messages` lines followed by two coordinate
' pairs, and the three segments together form a triangle. Its apex sits at the midpoint of
' `CadData` columns 1 and 3 and at column 2. Its base lies `DxfSankakuTakasa` further along x and
' spans `DxfSankakuTeihen` centred on the apex's y. All coordinates are shifted by `DxfWidthX(0)`
' and `DxfWidthY(0)`.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub WriteMirroredBraceTriangleHorizontal()
        Dim d1 As Object

        ' Apex x is the average of columns 1 and 3. For example, columns 100 and 200 give 150, and
        ' a `DxfWidthX(0)` of 50 places the apex at x 100.
        d1 = (CadData(_rowIndex, 1) + CadData(_rowIndex, 3)) / 2
        ' First side: from the apex to the base end at +`DxfSankakuTeihen`/2. With an apex y of 50
        ' and a `DxfSankakuTeihen` of 10, that end is at y 55.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, d1 - DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, d1 - DxfWidthX(0) + DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0) + DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.ocj)

        ' Second side: from the apex to the opposite base end, at y 45 in that example.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, d1 - DxfWidthX(0))
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0))
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, d1 - DxfWidthX(0) + DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0) - DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.ocj)

        ' Base: joins the two base ends (y 45 to y 55), both at x apex + `DxfSankakuTakasa`, which
        ' closes the triangle.
        PrintLine(_fileNumber, Messages.ocb)
        PrintLine(_fileNumber, Messages.occ)
        PrintLine(_fileNumber, Messages.hnl)
        PrintLine(_fileNumber, Messages.ocd)
        PrintLine(_fileNumber, Messages.oce)
        PrintLine(_fileNumber, Messages.ocf)
        PrintLine(_fileNumber, Messages.qjp)
        PrintLine(_fileNumber, Messages.obv)
        PrintLine(_fileNumber, d1 - DxfWidthX(0) + DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.obw)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0) - DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.och)
        PrintLine(_fileNumber, d1 - DxfWidthX(0) + DxfSankakuTakasa)
        PrintLine(_fileNumber, Messages.oci)
        PrintLine(_fileNumber, CadData(_rowIndex, 2) - DxfWidthY(0) + DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, Messages.ocj)
    End Sub

End Class
End Namespace
