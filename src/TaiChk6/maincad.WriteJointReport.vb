' Writes joint-result annotations for a grid of points into a DXF output file that is already
' open. For each grid cell it builds a label from the shared Table3Result, SetugoSiyo and
' SetugoKekka arrays and writes it as a text record near the point. It may then write a second,
' numeric text below the label. Finally it writes a marker record at the point itself when the
' cell's numeric result falls in a band the user has enabled. Row 0 and column 0 of the
' Table3Result arrays hold the X and Y coordinates, so cell data starts at index 2. _attemptCount
' (1 or 2) selects which of the paired arrays is read, and the caller must have opened _fileNumber
' for output.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Math
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each cell can add up to three record groups to the file, in a fixed order: the label text,
    ''' the numeric text, then the marker. A cell whose label comes out empty adds nothing at all.
    ''' </summary>
    Private Sub WriteJointReport()
        Dim i As Integer
        Dim s As Integer
        Dim sp1str As String = ""

        ' Any one of these three settings stops the routine before a single line is written.
        If SharedState.Kaidate = 2 Then
            Exit Sub
        End If
        If SharedState.SetugoKekkaKeisanCHK = False Then
            Exit Sub
        End If
        If SharedState.KanaHyojiCHK = 3 Then

            Exit Sub
        End If

        ' i walks the X direction and s the Y direction. Both are shifted by 2 when indexing the
        ' arrays because index 0 holds coordinates. For example, SetugoTenX = 3 covers array rows
        ' 2 to 4.
        For i = 0 To SharedState.SetugoTenX - 1
            For s = 0 To SharedState.SetugoTenY - 1
                ' With SetugoSiyoChk on, the cell's spec code picks the label. The hnq code shows
                ' the computed Table3Result text, four other codes map to fixed messages, and any
                ' other code gives an empty label.
                If SharedState.SetugoSiyoChk = True Then
                    If _attemptCount = 1 Then
                        If SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.hnq() Then
                            sp1str = SharedState.Table3Result1(i + 2, s + 2)
                        ElseIf SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.hno() Then
                            sp1str = Messages.irz()
                        ElseIf SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.hnl() Then
                            sp1str = Messages.isa()
                        ElseIf SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.ª() Then
                            sp1str = Messages.isb()
                        ElseIf SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.hng() Then
                            sp1str = Messages.isc()
                        Else
                            sp1str = ""
                        End If
                    ElseIf _attemptCount = 2 Then
                        If SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.hnq() Then
                            sp1str = SharedState.Table3Result2(i + 2, s + 2)
                        ElseIf SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.hno() Then
                            sp1str = Messages.irz()
                        ElseIf SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.hnl() Then
                            sp1str = Messages.isa()
                        ElseIf SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.ª() Then
                            sp1str = Messages.isb()
                        ElseIf SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.hng() Then
                            sp1str = Messages.isc()
                        Else
                            sp1str = ""
                        End If
                    End If
                Else
                    ' With the spec check off, the Table3Result text is used as the label
                    ' unchanged.
                    If _attemptCount = 1 Then
                        sp1str = SharedState.Table3Result1(i + 2, s + 2)
                    ElseIf _attemptCount = 2 Then
                        sp1str = SharedState.Table3Result2(i + 2, s + 2)
                    End If
                End If
                ' An empty label skips the whole cell, including the numeric text and the marker,
                ' because Continue For jumps straight to the next s.
                If sp1str = "" Then
                    Continue For
                End If
                '書き出し
                'DXFレイヤー設定
                PrintLine(_fileNumber, Messages.ocv())
                ' The first text record is built from fixed Messages lines around the computed
                ' coordinates and the label.
                PrintLine(_fileNumber, Messages.occ())
                PrintLine(_fileNumber, Messages.μ())
                'DXFデータ色
                PrintLine(_fileNumber, Messages.ocf())
                '書く
                PrintLine(_fileNumber, Messages.ocw())

                '始点
                PrintLine(_fileNumber, Messages.obv())
                ' X is the cell's coordinate minus the drawing origin DxfWidthX(0), shifted 100 to
                ' the right. For example, coordinate "1200" with DxfWidthX(0) = 200 gives 1100.
                ' Val turns an empty or non-numeric coordinate into 0.
                PrintLine(_fileNumber, ((Val(SharedState.Table3Result1(i + 2, 0)) - SharedState.DxfWidthX(0)) + 100))
                PrintLine(_fileNumber, Messages.obw())
                ' Y is placed 350 below the point: coordinate "800" with DxfWidthY(0) = 300 gives
                ' 150. Both coordinates here are read from Table3Result1, even when _attemptCount
                ' is 2.
                PrintLine(_fileNumber, (Val(SharedState.Table3Result1(0, s + 2)) - SharedState.DxfWidthY(0)) - 350)
                PrintLine(_fileNumber, Messages.obx())
                '色
                PrintLine(_fileNumber, Messages.ocx())
                '厚
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, sp1str)
                PrintLine(_fileNumber, Messages.oct())

                ' DxfCADType 0 selects one line and any other value selects another; the rest of
                ' the record is identical.
                If SharedState.DxfCADType = 0 Then
                    PrintLine(_fileNumber, Messages.П())
                Else
                    PrintLine(_fileNumber, Messages.jvu())
                End If
                PrintLine(_fileNumber, Messages.ocu())
                PrintLine(_fileNumber, Messages.П())
                PrintLine(_fileNumber, Messages.ocj())




                ' The label is re-read from the raw result text, so the next test sees the result
                ' string rather than a mapped spec message.
                If _attemptCount = 1 Then
                    sp1str = SharedState.Table3Result1(i + 2, s + 2)
                ElseIf _attemptCount = 2 Then
                    sp1str = SharedState.Table3Result2(i + 2, s + 2)
                End If
                ' A result text starting with the imu message gets no numeric text. Otherwise a
                ' second text record is written, even if the value computed below turns out empty.
                If Strings.Left(sp1str, 1) <> Messages.imu() Then
                    ' The value is SetugoKekka formatted with the ieo pattern. It is produced only
                    ' when the result text is non-empty, does not start with imu, and, with the
                    ' spec check on, the spec code is hnq. Every other case leaves an empty
                    ' string.
                    If SharedState.SetugoSiyoChk = True Then
                        If _attemptCount = 1 Then
                            If SharedState.SetugoSiyo1(i + 2, s + 2) = Messages.hnq() Then
                                If SharedState.Table3Result1(i + 2, s + 2) = "" Then
                                    sp1str = ""
                                ElseIf Strings.Left(SharedState.Table3Result1(i + 2, s + 2), 1) = Messages.imu() Then
                                    sp1str = ""
                                Else
                                    sp1str = Format(SharedState.SetugoKekka1(i + 2, s + 2), Messages.ieo())
                                End If
                            Else
                                sp1str = ""
                            End If
                        ElseIf _attemptCount = 2 Then
                            If SharedState.SetugoSiyo2(i + 2, s + 2) = Messages.hnq() Then
                                If SharedState.Table3Result2(i + 2, s + 2) = "" Then
                                    sp1str = ""
                                ElseIf Strings.Left(SharedState.Table3Result2(i + 2, s + 2), 1) = Messages.imu() Then
                                    sp1str = ""
                                Else
                                    sp1str = Format(SharedState.SetugoKekka2(i + 2, s + 2), Messages.ieo())
                                End If
                            Else
                                sp1str = ""
                            End If
                        End If
                    Else
                        ' With the spec check off, only the result text decides whether the
                        ' formatted value is shown.
                        If _attemptCount = 1 Then
                            If SharedState.Table3Result1(i + 2, s + 2) = "" Then
                                sp1str = ""
                            ElseIf Strings.Left(SharedState.Table3Result1(i + 2, s + 2), 1) = Messages.imu() Then
                                sp1str = ""
                            Else
                                sp1str = Format(SharedState.SetugoKekka1(i + 2, s + 2), Messages.ieo())
                            End If
                        ElseIf _attemptCount = 2 Then
                            If SharedState.Table3Result2(i + 2, s + 2) = "" Then
                                sp1str = ""
                            ElseIf Strings.Left(SharedState.Table3Result2(i + 2, s + 2), 1) = Messages.imu() Then
                                sp1str = ""
                            Else
                                sp1str = Format(SharedState.SetugoKekka2(i + 2, s + 2), Messages.ieo())
                            End If
                        End If
                    End If
                    'DXFレイヤー設定
                    PrintLine(_fileNumber, Messages.ocv())
                    ' The second text uses the hrs layer instead of the label's layer, and sits
                    ' lower than the label.
                    PrintLine(_fileNumber, Messages.occ())
                    PrintLine(_fileNumber, Messages.hrs())
                    'DXFデータ色
                    PrintLine(_fileNumber, Messages.ocf())
                    '書く
                    PrintLine(_fileNumber, Messages.ocw())

                    '始点
                    PrintLine(_fileNumber, Messages.obv())
                    PrintLine(_fileNumber, ((Val(SharedState.Table3Result1(i + 2, 0)) - SharedState.DxfWidthX(0)) + 100))
                    PrintLine(_fileNumber, Messages.obw())
                    ' It has the same X as the label but lies 600 below the point. With the
                    ' numbers above, 500 - 600 = -100, which is 250 units under the label.
                    PrintLine(_fileNumber, (Val(SharedState.Table3Result1(0, s + 2)) - SharedState.DxfWidthY(0)) - 600)
                    PrintLine(_fileNumber, Messages.obx())
                    '色
                    PrintLine(_fileNumber, Messages.ocx())
                    '厚
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, sp1str)
                    PrintLine(_fileNumber, Messages.oct())

                    If SharedState.DxfCADType = 0 Then
                        PrintLine(_fileNumber, Messages.П())
                    Else
                        PrintLine(_fileNumber, Messages.jvu())
                    End If
                    PrintLine(_fileNumber, Messages.ocu())
                    PrintLine(_fileNumber, Messages.П())
                    PrintLine(_fileNumber, Messages.ocj())


                End If

                ' Every band branch is empty, so the only effect is to write the marker when any
                ' enabled band holds the value and skip it otherwise. Bands by HDhyojiChk index
                ' are: 0 (1.6, 1.8], 1 (1.8, 2.8], 2 (2.8, 3.7], 3 (3.7, 4.7], 4 (4.7, 5.6] and 5
                ' above 5.6. Values at or below 1.6 never get a marker.
                If _attemptCount = 1 Then
                    ' On attempt 1 a band matches if either SetugoKekka1 or SetugoKekka2 lies in
                    ' it, because And binds tighter than Or. For example, SetugoKekka1 = 4.0 with
                    ' HDhyojiChk(3) = 0 still gets a marker when SetugoKekka2 = 6.0 and
                    ' HDhyojiChk(5) = 1. A value of exactly 5.6 falls in band 4, not band 5.
                    If SharedState.HDhyojiChk(5) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 5.6 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 5.6) Then

                    ElseIf SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 4.7 And Val(SharedState.SetugoKekka1(i + 2, s + 2)) <= 5.6 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 4.7 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 5.6) Then
                    ElseIf SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 3.7 And Val(SharedState.SetugoKekka1(i + 2, s + 2)) <= 4.7 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 3.7 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 4.7) Then
                    ElseIf SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 2.8 And Val(SharedState.SetugoKekka1(i + 2, s + 2)) <= 3.7 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 2.8 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 3.7) Then
                    ElseIf SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 1.8 And Val(SharedState.SetugoKekka1(i + 2, s + 2)) <= 2.8 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 1.8 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 2.8) Then
                    ElseIf SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka1(i + 2, s + 2)) > 1.6 And Val(SharedState.SetugoKekka1(i + 2, s + 2)) <= 1.8 Or Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 1.6 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 1.8) Then
                    Else
                        ' No enabled band matched, so this cell ends without a marker.
                        Continue For
                    End If
                    'DXFレイヤー設定
                    PrintLine(_fileNumber, Messages.ocy())
                    ' The marker uses the hrg layer and its own colour lines. It sits exactly on
                    ' the point with no offset, so with the numbers above it lands at (1000, 500).
                    PrintLine(_fileNumber, Messages.occ())
                    PrintLine(_fileNumber, Messages.hrg())
                    'DXFデータ色
                    PrintLine(_fileNumber, Messages.ocd())
                    '書く
                    PrintLine(_fileNumber, Messages.ocz())
                    PrintLine(_fileNumber, Messages.ocf())
                    PrintLine(_fileNumber, Messages.oda())

                    '始点
                    PrintLine(_fileNumber, Messages.obv())
                    PrintLine(_fileNumber, Val(SharedState.Table3Result1(i + 2, 0)) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, Val(SharedState.Table3Result1(0, s + 2)) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.obx())
                    '色
                    PrintLine(_fileNumber, Messages.odb())
                    '厚
                    PrintLine(_fileNumber, Messages.ocj())

                ElseIf _attemptCount = 2 Then
                    ' On attempt 2 only SetugoKekka2 is tested against the enabled bands.
                    If SharedState.HDhyojiChk(5) = 1 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 5.6 Then
                    ElseIf SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 4.7 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 5.6) Then
                    ElseIf SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 3.7 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 4.7) Then
                    ElseIf SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 2.8 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 3.7) Then
                    ElseIf SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 1.8 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 2.8) Then
                    ElseIf SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka2(i + 2, s + 2)) > 1.6 And Val(SharedState.SetugoKekka2(i + 2, s + 2)) <= 1.8) Then

                    Else
                        Continue For
                    End If
                    'DXFレイヤー設定
                    PrintLine(_fileNumber, Messages.ocy())
                    PrintLine(_fileNumber, Messages.occ())
                    PrintLine(_fileNumber, Messages.hrg())
                    'DXFデータ色
                    PrintLine(_fileNumber, Messages.ocd())
                    '書く
                    PrintLine(_fileNumber, Messages.ocz())
                    PrintLine(_fileNumber, Messages.ocf())
                    PrintLine(_fileNumber, Messages.oda())

                    '始点
                    PrintLine(_fileNumber, Messages.obv())
                    ' Unlike both text records, this marker takes its coordinates from
                    ' Table3Result2.
                    PrintLine(_fileNumber, Val(SharedState.Table3Result2(i + 2, 0)) - SharedState.DxfWidthX(0))
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, Val(SharedState.Table3Result2(0, s + 2)) - SharedState.DxfWidthY(0))
                    PrintLine(_fileNumber, Messages.obx())
                    '色
                    PrintLine(_fileNumber, Messages.odb())
                    '厚
                    PrintLine(_fileNumber, Messages.ocj())

                End If

            Next
        Next

    End Sub
End Class
End Namespace
