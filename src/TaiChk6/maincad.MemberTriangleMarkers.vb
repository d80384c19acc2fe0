' Writes a small triangle marker for the member in row _rowIndex of
' StructuralCalc.SharedState.CadData to the file open as _fileNumber, as three line segments
' written one after another with PrintLine. Each segment is the same fixed run of Messages lines
' followed by four coordinates (start X, start Y, end X, end Y), each preceded by its own Messages
' line, and then closed by ocj. Both methods use the shared offsets DxfWidthX(0) and DxfWidthY(0)
' and the sizes DxfSankakuTakasa and DxfSankakuTeihen. Neither method checks its inputs, so the
' caller must open the file and set _rowIndex first.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Horizontal variant: the apex sits at the member's X midpoint, and the base lies
    ''' DxfSankakuTakasa toward smaller X with length DxfSankakuTeihen, centred on the apex's Y.
    ''' Example: CadData columns 1 and 3 of 100 and 300 give centerX 200. With DxfWidthX(0) 50,
    ''' DxfSankakuTakasa 10, DxfSankakuTeihen 8, column 2 of 400 and DxfWidthY(0) 0, the apex is
    ''' (150, 400) and the base runs from (140, 396) to (140, 404).
    ''' </summary>
    Private Sub WriteBraceTriangleHorizontal()
        Dim centerX As Object
        ' centerX is an Object, so this sum and every later subtraction from it are late-bound. Y
        ' is taken from column 2 alone and is not averaged with column 4.
        centerX = (StructuralCalc.SharedState.CadData(_rowIndex, 1) + StructuralCalc.SharedState.CadData(_rowIndex, 3)) / 2

        ' First segment runs from the apex to the base corner at +DxfSankakuTeihen / 2 in Y. The
        ' message lines before the coordinates repeat unchanged in all six segment blocks, so a
        ' change to that header must be made in every block to keep the output uniform.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        ' Every coordinate is shifted by DxfWidthX(0) or DxfWidthY(0), so all segments in both
        ' methods share one origin.
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        ' Second segment starts again at the apex and ends at the corner at -DxfSankakuTeihen / 2,
        ' mirroring the first segment across the apex's Y.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0) - StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        ' Third segment closes the outline along the base at X = apex X minus DxfSankakuTakasa.
        ' Its two ends must match the end points of the first two segments, or the triangle will
        ' not close.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0) - StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, centerX - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 2) - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
    End Sub

    ''' <summary>
    ''' Vertical variant: the apex sits at the member's Y midpoint, and the base lies
    ''' DxfSankakuTakasa toward larger Y, centred on the X from column 1. Example: columns 2 and 4
    ''' of 0 and 600 give centerY 300. With column 1 of 200, both offsets 0, DxfSankakuTakasa 10 and
    ''' DxfSankakuTeihen 8, the apex is (200, 300) and the base runs from (196, 310) to (204, 310).
    ''' </summary>
    Private Sub WriteMirroredBraceTriangleVertical()
        Dim centerY As Object
        ' The same late-bound Object arithmetic applies here; the marker's X comes from column 1
        ' alone.
        centerY = (StructuralCalc.SharedState.CadData(_rowIndex, 2) + StructuralCalc.SharedState.CadData(_rowIndex, 4)) / 2
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        ' First segment ends at the base corner half of DxfSankakuTeihen toward smaller X.
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        ' Second segment repeats the apex start point and ends at the opposite base corner.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0))
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0) + StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
        ' Third segment draws the base at centerY plus DxfSankakuTakasa, reusing the end points of
        ' the first two segments.
        PrintLine(_fileNumber, StructuralCalc.Messages.ocb())
        PrintLine(_fileNumber, StructuralCalc.Messages.occ())
        PrintLine(_fileNumber, StructuralCalc.Messages.hnl())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocd())
        PrintLine(_fileNumber, StructuralCalc.Messages.oce())
        PrintLine(_fileNumber, StructuralCalc.Messages.ocf())
        PrintLine(_fileNumber, StructuralCalc.Messages.qjp())
        PrintLine(_fileNumber, StructuralCalc.Messages.obv())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0) - StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.obw())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.och())
        PrintLine(_fileNumber, StructuralCalc.SharedState.CadData(_rowIndex, 1) - StructuralCalc.SharedState.DxfWidthX(0) + StructuralCalc.SharedState.DxfSankakuTeihen / 2)
        PrintLine(_fileNumber, StructuralCalc.Messages.oci())
        PrintLine(_fileNumber, centerY - StructuralCalc.SharedState.DxfWidthY(0) + StructuralCalc.SharedState.DxfSankakuTakasa)
        PrintLine(_fileNumber, StructuralCalc.Messages.ocj())
    End Sub

End Class
End Namespace
