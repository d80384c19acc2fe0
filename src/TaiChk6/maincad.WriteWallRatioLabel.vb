' Writes one text label for the current row of SharedState.CadData to file number _fileNumber, as
' a fixed sequence of PrintLine records from Messages with computed coordinates between them.
' Columns 1 to 4 of the row hold two end points, column 10 holds the value shown, and column 20
' must be zero. The end points choose where the label goes: along a horizontal segment, beside a
' vertical one, or near the midpoint of any other. _rowIndex must be set and the file must be open
' before the call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub WriteWallRatioLabel()
        Dim labelText$
        labelText = ""
        ' Nothing is written unless the check flag is on and column 20 is zero.
        If SharedState.SetugoKekkaKeisanCHK = False Then Exit Sub
        If SharedState.CadData(_rowIndex, 20) <> 0 Then Exit Sub
        If InStr(Str$(SharedState.CadData(_rowIndex, 10)), Messages.iln) = 0 Then
            labelText = Format(SharedState.CadData(_rowIndex, 10), Messages.ieo)
        Else
            labelText = Format(SharedState.CadData(_rowIndex, 10), Messages.ieo)
        End If
        ' A value of exactly 30 gets the Messages.iqg prefix, so labelText is longer and the
        ' offsets below shift further.
        If SharedState.CadData(_rowIndex, 10) = 30 Then labelText = Messages.iqg & labelText
        ' Equal Y ends mean a horizontal segment. X is centred on the midpoint by subtracting 200
        ' per character, halved. For example, with X ends 1000 and 3000, DxfWidthX(0) = 0 and four
        ' characters: 2000 - 400 = 1600.
        If SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
            PrintLine(_fileNumber, Messages.ocv)
            PrintLine(_fileNumber, Messages.occ)
            PrintLine(_fileNumber, Messages.hrp)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.qjp)
            PrintLine(_fileNumber, Messages.obv)
            PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2 - SharedState.DxfWidthX(0) - Len(labelText) * 200 / 2)
            PrintLine(_fileNumber, Messages.obw)
            ' Y is the shared end Y, shifted by the Y origin and then by +100.
            PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0) + 100)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, labelText)
            PrintLine(_fileNumber, Messages.oct)
            ' DxfCADType 0 selects Messages.П and any other value selects Messages.jvu. All three
            ' branches repeat this choice.
            If SharedState.DxfCADType = 0 Then
                PrintLine(_fileNumber, Messages.П)
            Else
                PrintLine(_fileNumber, Messages.jvu)
            End If
            PrintLine(_fileNumber, Messages.ocu)
            PrintLine(_fileNumber, Messages.П)
            PrintLine(_fileNumber, Messages.ocj)
        ElseIf SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
            PrintLine(_fileNumber, Messages.ocv)
            PrintLine(_fileNumber, Messages.occ)
            PrintLine(_fileNumber, Messages.hrp)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.qjp)
            PrintLine(_fileNumber, Messages.obv)
            PrintLine(_fileNumber, SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0) - 100)
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2 - SharedState.DxfWidthY(0) - Len(labelText) * 200 / 2)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, labelText)
            PrintLine(_fileNumber, Messages.oct)
            If SharedState.DxfCADType = 0 Then
                PrintLine(_fileNumber, Messages.П)
            Else
                PrintLine(_fileNumber, Messages.jvu)
            End If
            PrintLine(_fileNumber, Messages.ocu)
            ' This branch alone writes Messages.odc where the other two write Messages.П.
            PrintLine(_fileNumber, Messages.odc)
            PrintLine(_fileNumber, Messages.ocj)
        Else
            PrintLine(_fileNumber, Messages.ocv)
            PrintLine(_fileNumber, Messages.occ)
            PrintLine(_fileNumber, Messages.hrp)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.qjp)
            PrintLine(_fileNumber, Messages.obv)
            PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2 - SharedState.DxfWidthX(0) - Len(labelText) * 200)
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2 - SharedState.DxfWidthY(0) - 125)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, labelText)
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

    End Sub

End Class
End Namespace
