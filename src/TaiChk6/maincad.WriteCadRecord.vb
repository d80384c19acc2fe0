' Builds a short label for the CadData row at _rowIndex and appends it to the file open as
' _fileNumber, as a fixed run of lines from Messages with the label and two computed coordinates
' among them. The label is a Messages string chosen by column 21 or column 9, followed by digits
' from other columns; which digits depends on SharedState.TaiShindan. Columns 1 and 3 are offset
' by DxfWidthX(0) and columns 2 and 4 by DxfWidthY(0). Comparing those columns picks one of three
' placements. The file must already be open under _fileNumber, and _rowIndex must be set, before
' the call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub WriteCadRecord()
        Dim mix As String
        ' mix starts empty, and it stays empty here when column 9 is outside 1–40 or column 21 is
        ' outside 1–2, so the label may end up holding only the appended digits, or nothing at
        ' all.
        mix = ""
        '系の表示
        If SharedState.TaiShindan = 1 And SharedState.CadData(_rowIndex, 20) >= 1 Then
            If SharedState.CadData(_rowIndex, 21) = 1 Then
                mix = Messages.ixd
            End If
            If SharedState.CadData(_rowIndex, 21) = 2 Then
                mix = Messages.jqx
            End If
        Else
            ' Each value of column 9 from 1 to 40 maps to its own Messages string; the checks are
            ' separate Ifs on distinct values, so at most one assigns mix.
            If SharedState.CadData(_rowIndex, 9) = 1 Then mix = Messages.iqy
            If SharedState.CadData(_rowIndex, 9) = 2 Then mix = Messages.iqz
            If SharedState.CadData(_rowIndex, 9) = 3 Then mix = Messages.ira
            If SharedState.CadData(_rowIndex, 9) = 4 Then mix = Messages.irb
            If SharedState.CadData(_rowIndex, 9) = 5 Then mix = Messages.irc
            If SharedState.CadData(_rowIndex, 9) = 6 Then mix = Messages.ird
            If SharedState.CadData(_rowIndex, 9) = 7 Then mix = Messages.ire
            If SharedState.CadData(_rowIndex, 9) = 8 Then mix = Messages.irf
            If SharedState.CadData(_rowIndex, 9) = 9 Then mix = Messages.irg
            If SharedState.CadData(_rowIndex, 9) = 10 Then mix = Messages.irh
            If SharedState.CadData(_rowIndex, 9) = 11 Then mix = Messages.iri
            If SharedState.CadData(_rowIndex, 9) = 12 Then mix = Messages.irj
            If SharedState.CadData(_rowIndex, 9) = 13 Then mix = Messages.irk
            If SharedState.CadData(_rowIndex, 9) = 14 Then mix = Messages.qib
            If SharedState.CadData(_rowIndex, 9) = 15 Then mix = Messages.irl
            If SharedState.CadData(_rowIndex, 9) = 16 Then mix = Messages.irm
            If SharedState.CadData(_rowIndex, 9) = 17 Then mix = Messages.irn
            If SharedState.CadData(_rowIndex, 9) = 18 Then mix = Messages.iro
            If SharedState.CadData(_rowIndex, 9) = 19 Then mix = Messages.iup
            If SharedState.CadData(_rowIndex, 9) = 20 Then mix = Messages.iuq
            If SharedState.CadData(_rowIndex, 9) = 21 Then mix = Messages.iur
            If SharedState.CadData(_rowIndex, 9) = 22 Then mix = Messages.ius
            If SharedState.CadData(_rowIndex, 9) = 23 Then mix = Messages.iut
            If SharedState.CadData(_rowIndex, 9) = 24 Then mix = Messages.iuu
            If SharedState.CadData(_rowIndex, 9) = 25 Then mix = Messages.iuv
            If SharedState.CadData(_rowIndex, 9) = 26 Then mix = Messages.iuw
            If SharedState.CadData(_rowIndex, 9) = 27 Then mix = Messages.iux
            If SharedState.CadData(_rowIndex, 9) = 28 Then mix = Messages.iuy
            If SharedState.CadData(_rowIndex, 9) = 29 Then mix = Messages.iuz
            If SharedState.CadData(_rowIndex, 9) = 30 Then mix = Messages.iva
            If SharedState.CadData(_rowIndex, 9) = 31 Then mix = Messages.ivb
            If SharedState.CadData(_rowIndex, 9) = 32 Then mix = Messages.ivc
            If SharedState.CadData(_rowIndex, 9) = 33 Then mix = Messages.ivd
            If SharedState.CadData(_rowIndex, 9) = 34 Then mix = Messages.ive
            If SharedState.CadData(_rowIndex, 9) = 35 Then mix = Messages.ivf
            If SharedState.CadData(_rowIndex, 9) = 36 Then mix = Messages.ivg
            If SharedState.CadData(_rowIndex, 9) = 37 Then mix = Messages.ivh
            If SharedState.CadData(_rowIndex, 9) = 38 Then mix = Messages.ivi
            If SharedState.CadData(_rowIndex, 9) = 39 Then mix = Messages.ivj
            If SharedState.CadData(_rowIndex, 9) = 40 Then mix = Messages.ivk
        End If
        '種別の表示
        If SharedState.TaiShindan = 2 Then
            ' Str gives a non-negative number a leading space, which Trim removes, so columns 16,
            ' 20 and 18 holding 3, 1 and 2 append "312".
            mix = mix & Trim(Str(SharedState.CadData(_rowIndex, 16))) & Trim(Str(SharedState.CadData(_rowIndex, 20))) & Trim(Str(SharedState.CadData(_rowIndex, 18)))
        ElseIf SharedState.TaiShindan = 1 AndAlso SharedState.CadData(_rowIndex, 20) = 0 Then
            ' A zero in column 16 falls back to WWSetugoNo at index Kaisu, so Kaisu must be a
            ' valid index into that array.
            If Val(SharedState.CadData(_rowIndex, 16)) = 0 Then
                mix = mix & Trim(Str(SharedState.WWSetugoNo(SharedState.Kaisu)))
            Else
                mix = mix & Trim(Str(SharedState.CadData(_rowIndex, 16)))
            End If
            ' The second number is appended only when column 8 is 1, or when it is 2 and Kaidate
            ' is 2; a zero in column 23 then falls back to KisoBunRui.
            If SharedState.CadData(_rowIndex, 8) = 1 Or (SharedState.CadData(_rowIndex, 8) = 2 And SharedState.Kaidate = 2) Then
                If Val(SharedState.CadData(_rowIndex, 23)) = 0 Then
                    mix = mix & Trim(Str(SharedState.KisoBunRui))
                Else
                    mix = mix & Trim(Str(SharedState.CadData(_rowIndex, 23)))
                End If
            End If
        End If
        ' Equal columns 2 and 4 take this first branch, equal columns 1 and 3 take the second, and
        ' anything else takes the third; a row where both pairs are equal takes this one.
        If SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
            PrintLine(_fileNumber, Messages.ocv)
            PrintLine(_fileNumber, Messages.occ)
            PrintLine(_fileNumber, Messages.Ϋ)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.ocg)
            ' All three branches write the same sequence of Messages lines, differing only in the
            ' two coordinates and the line after ocu, so any change to the sequence has to be made
            ' in each branch.
            PrintLine(_fileNumber, Messages.obv)
            ' X is the midpoint of columns 1 and 3 minus 100 per label character: 1000 and 3000
            ' with offset 0 and a 3-character label give 2000 - 300 = 1700.
            PrintLine(_fileNumber, ((SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2 - SharedState.DxfWidthX(0)) - Len(mix) * 200 / 2)
            PrintLine(_fileNumber, Messages.obw)
            ' Y is 100 more than column 2 after its offset, so column 2 at 500 with offset 0
            ' writes 600.
            PrintLine(_fileNumber, (SharedState.CadData(_rowIndex, 2) - SharedState.DxfWidthY(0)) + 100)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, mix)
            PrintLine(_fileNumber, Messages.oct)
            ' A DxfCADType of 0 writes Messages.П here and any other value writes Messages.jvu;
            ' all three branches repeat this choice.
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
            PrintLine(_fileNumber, Messages.Ϋ)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.ocg)
            PrintLine(_fileNumber, Messages.obv)
            ' Here X is column 1 after its offset, less 100, and the per-character shift of 100
            ' moves to Y, measured from the midpoint of columns 2 and 4.
            PrintLine(_fileNumber, ((SharedState.CadData(_rowIndex, 1) - SharedState.DxfWidthX(0)) - 100))
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, ((SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2 - SharedState.DxfWidthY(0)) - Len(mix) * 200 / 2)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, mix)
            PrintLine(_fileNumber, Messages.oct)
            If SharedState.DxfCADType = 0 Then
                PrintLine(_fileNumber, Messages.П)
            Else
                PrintLine(_fileNumber, Messages.jvu)
            End If
            PrintLine(_fileNumber, Messages.ocu)
            ' This branch writes Messages.odc where the other two branches write Messages.П.
            PrintLine(_fileNumber, Messages.odc)
            PrintLine(_fileNumber, Messages.ocj)
        Else
            PrintLine(_fileNumber, Messages.ocv)
            PrintLine(_fileNumber, Messages.occ)
            PrintLine(_fileNumber, Messages.Ϋ)
            PrintLine(_fileNumber, Messages.ocf)
            PrintLine(_fileNumber, Messages.ocg)
            PrintLine(_fileNumber, Messages.obv)
            ' Here the shift is a full 200 per character rather than half, and Y is the midpoint
            ' less 125; 1000 and 3000 with a 2-character label and offset 0 give X = 2000 - 400 =
            ' 1600.
            PrintLine(_fileNumber, ((SharedState.CadData(_rowIndex, 1) + SharedState.CadData(_rowIndex, 3)) / 2 - SharedState.DxfWidthX(0)) - Len(mix) * 200)
            PrintLine(_fileNumber, Messages.obw)
            PrintLine(_fileNumber, ((SharedState.CadData(_rowIndex, 2) + SharedState.CadData(_rowIndex, 4)) / 2 - SharedState.DxfWidthY(0)) - 125)
            PrintLine(_fileNumber, Messages.obx)
            PrintLine(_fileNumber, Messages.ocx)
            PrintLine(_fileNumber, Messages.obz)
            PrintLine(_fileNumber, mix)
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
