' Builds per-axis result tables for printing: for each order value found in SinData rows whose
' columns 0 and 7 both equal 2, it recomputes the shared KenkokuSetugo tables and copies matching
' rows into one column of SetugoKekka, Table3Result and SetugoSiyo. The column is chosen by
' matching the order value against the header row of SetugoKekka1. Order values are visited in
' ascending order through the Tugi and Syori labels, each pass clearing and refilling
' KenkokuSetugo1 and KenkokuSetugo2. CheckDataFileSize separately ends the application when a
' file's size falls outside a tolerance.
Imports System.Drawing.Printing
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing if the file under the startup path is absent; otherwise the application exits
    ''' when the size is out of range.
    ''' </summary>
    Private Sub CheckDataFileSize()
        Dim potinfo As System.IO.FileInfo
        Dim potfilename As String = Application.StartupPath & SharedState.CbrDestination
        potinfo = New System.IO.FileInfo(potfilename)
        If potinfo.Exists Then
            Dim potsize As Long = potinfo.Length

            ' Accepts a length within 10 of the numeric value of WorkKeyF, so a key of 5000
            ' accepts lengths 4990 through 5010 inclusive.
            If Val(SharedState.WorkKeyF) + 10 >= potinfo.Length And Val(SharedState.WorkKeyF) - 10 <= potinfo.Length Then
            Else
                SharedState.AP終了Chk = True
                Application.Exit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills one result column per qualifying order value in SharedState, using ListBox counts to
    ''' bound rows and columns.
    ''' </summary>
    Private Sub BuildResultTables()
        '＊＊＊＊＊＊＊＊＊＊＊＊＊  順位の取得  ＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊＊
        Dim retu As Integer
        Dim saisyu As Integer
        Dim I As Integer
        Dim J As Integer
        Dim YLAt As String = ""
        Dim YRAt As String = ""
        SharedState.AxisDisplay = 1

        '　Ｙ軸上側順位の取得
        SharedState.YTori = 0
        ' Picks the smallest column-9 value among rows with columns 0 and 7 equal to 2; YTori
        ' stays 0 if no row qualifies.
        For I = 1 To SharedState.SinCount
            If SharedState.SinData(I, 0) = 2 And SharedState.SinData(I, 7) = 2 Then
                If SharedState.YTori = 0 Then
                    SharedState.YTori = SharedState.SinData(I, 9)
                ElseIf SharedState.YTori > SharedState.SinData(I, 9) Then
                    SharedState.YTori = SharedState.SinData(I, 9)
                End If
            End If
        Next I
        GoTo Syori

' Finds the next order value by trying YTori+1, YTori+2 and so on up to YSinCount, so gaps are
' skipped and each value is processed once in ascending order.
Tugi:
        If SharedState.YTori < SharedState.YSinCount Then
            For J = 1 To SharedState.YSinCount - SharedState.YTori
                For I = 1 To SharedState.SinCount
                    If SharedState.SinData(I, 0) = 2 And SharedState.SinData(I, 7) = 2 And SharedState.YTori + J = SharedState.SinData(I, 9) Then
                        SharedState.YTori = SharedState.SinData(I, 9)
                        GoTo Syori
                    End If
                Next I
            Next J
        End If
        ' Reached only when no larger qualifying order value exists.
        Exit Sub

Syori:
        ' Clears both work tables before each pass so entries from the previous order value cannot
        ' leak into this one.
        For I = 0 To 53
            For J = 0 To 29
                SharedState.KenkokuSetugo1(I, J) = 0
                SharedState.KenkokuSetugo2(I, J) = 0
            Next J
        Next I
        SharedState.WidthSantei()
        FillKenkokuSetugo()
        CalculateAllMatches()

        ' At most 50 header columns are searched.
        If listBox2.Items.Count > 50 Then
            saisyu = 50
        Else
            saisyu = listBox2.Items.Count
        End If


        retu = 0
        For I = 0 To saisyu - 1
            ' Skips the first character of each header cell before comparing, so a header whose
            ' remaining text is "3" matches YTori 3.
            If SharedState.YTori = Val(Mid(SharedState.SetugoKekka1(1, I + 2), 2)) Then
                retu = I + 2
                Exit For
            End If
        Next

        If listBox1.Items.Count > 50 Then
            saisyu = 50
        Else
            saisyu = listBox1.Items.Count
        End If
        ' When no header matches, the copy loop is skipped and control still returns to Tugi.
        If retu = 0 Then saisyu = 0
        For I = 0 To saisyu - 1
            For J = 0 To saisyu - 1
                YLAt = ""
                ' YLAt keeps the cell text only when it evaluates to zero numerically, so numeric
                ' cells can never satisfy the comparison below.
                If Val(SharedState.KenkokuSetugo1(J + 1, 15)) = 0 Then
                    YLAt = SharedState.KenkokuSetugo1(J + 1, 15)
                End If
                YRAt = ""
                If Val(SharedState.KenkokuSetugo2(J + 1, 15)) = 0 Then
                    YRAt = SharedState.KenkokuSetugo2(J + 1, 15)
                End If
                If SharedState.SetugoKekka1(I + 2, 0) = SharedState.KenkokuSetugo1(J + 1, 1) And YLAt = Messages.isr() Then
                    If Val(SharedState.KenkokuSetugo1(J + 1, 23)) = 0 Then
                        If SharedState.TasetuTiku = 2 Then
                            If SharedState.KenkokuSetugo1(J + 1, 22) < 0 Then
                                ' Rounds half away from zero to two decimals, e.g. 1.236 gives
                                ' Fix(124.1)/100 = 1.24 and -1.236 gives Fix(-124.1)/100 = -1.24.
                                SharedState.SetugoKekka1(I + 2, retu) = Fix(SharedState.KenkokuSetugo1(J + 1, 22) * 100 - 0.5) / 100
                            Else
                                SharedState.SetugoKekka1(I + 2, retu) = Fix(SharedState.KenkokuSetugo1(J + 1, 22) * 100 + 0.5) / 100
                            End If
                        Else
                            If SharedState.KenkokuSetugo1(J + 1, 11) < 0 Then
                                SharedState.SetugoKekka1(I + 2, retu) = Fix(SharedState.KenkokuSetugo1(J + 1, 11) * 100 - 0.5) / 100
                            Else
                                SharedState.SetugoKekka1(I + 2, retu) = Fix(SharedState.KenkokuSetugo1(J + 1, 11) * 100 + 0.5) / 100
                            End If
                        End If
                        SharedState.Table3Result1(I + 2, retu) = SharedState.KenkokuSetugo1(J + 1, 13)
                    Else
                        ' A nonzero column 23 overrides the computed value, and column 26 then
                        ' replaces column 13.
                        SharedState.SetugoKekka1(I + 2, retu) = SharedState.KenkokuSetugo1(J + 1, 23)
                        SharedState.Table3Result1(I + 2, retu) = SharedState.KenkokuSetugo1(J + 1, 26)
                    End If
                    ' Code 5 means both flags are 0; otherwise the lowest flag value among 1, 2
                    ' and 3 wins, so flags 2 and 1 give 1, and anything else gives 4.
                    If SharedState.KenkokuSetugo1(J + 1, 28) = 0 And SharedState.KenkokuSetugo1(J + 1, 29) = 0 Then
                        SharedState.SetugoSiyo1(I + 2, retu) = 5
                    ElseIf SharedState.KenkokuSetugo1(J + 1, 28) = 1 Or SharedState.KenkokuSetugo1(J + 1, 29) = 1 Then
                        SharedState.SetugoSiyo1(I + 2, retu) = 1
                    ElseIf SharedState.KenkokuSetugo1(J + 1, 28) = 2 Or SharedState.KenkokuSetugo1(J + 1, 29) = 2 Then
                        SharedState.SetugoSiyo1(I + 2, retu) = 2
                    ElseIf SharedState.KenkokuSetugo1(J + 1, 28) = 3 Or SharedState.KenkokuSetugo1(J + 1, 29) = 3 Then
                        SharedState.SetugoSiyo1(I + 2, retu) = 3
                    Else
                        SharedState.SetugoSiyo1(I + 2, retu) = 4
                    End If
                End If
                ' The right-side table has no column-23 override and reads column 10 instead of 11
                ' when TasetuTiku is not 2.
                If SharedState.SetugoKekka2(I + 2, 0) = SharedState.KenkokuSetugo2(J + 1, 1) And YRAt = Messages.isr() Then
                    If SharedState.TasetuTiku = 2 Then
                        If SharedState.KenkokuSetugo2(J + 1, 22) < 0 Then
                            SharedState.SetugoKekka2(I + 2, retu) = Fix(SharedState.KenkokuSetugo2(J + 1, 22) * 100 - 0.5) / 100
                        Else
                            SharedState.SetugoKekka2(I + 2, retu) = Fix(SharedState.KenkokuSetugo2(J + 1, 22) * 100 + 0.5) / 100
                        End If
                    Else
                        If SharedState.KenkokuSetugo2(J + 1, 10) < 0 Then
                            SharedState.SetugoKekka2(I + 2, retu) = Fix(SharedState.KenkokuSetugo2(J + 1, 10) * 100 - 0.5) / 100
                        Else
                            SharedState.SetugoKekka2(I + 2, retu) = Fix(SharedState.KenkokuSetugo2(J + 1, 10) * 100 + 0.5) / 100
                        End If
                    End If
                    SharedState.Table3Result2(I + 2, retu) = SharedState.KenkokuSetugo2(J + 1, 13)
                    If SharedState.KenkokuSetugo2(J + 1, 28) = 0 And SharedState.KenkokuSetugo2(J + 1, 29) = 0 Then
                        SharedState.SetugoSiyo2(I + 2, retu) = 5
                    ElseIf SharedState.KenkokuSetugo2(J + 1, 28) = 1 Or SharedState.KenkokuSetugo2(J + 1, 29) = 1 Then
                        SharedState.SetugoSiyo2(I + 2, retu) = 1
                    ElseIf SharedState.KenkokuSetugo2(J + 1, 28) = 2 Or SharedState.KenkokuSetugo2(J + 1, 29) = 2 Then
                        SharedState.SetugoSiyo2(I + 2, retu) = 2
                    ElseIf SharedState.KenkokuSetugo2(J + 1, 28) = 3 Or SharedState.KenkokuSetugo2(J + 1, 29) = 3 Then
                        SharedState.SetugoSiyo2(I + 2, retu) = 3
                    Else
                        SharedState.SetugoSiyo2(I + 2, retu) = 4
                    End If
                End If
            Next J
        Next I
        ' Loops back to look for the next order value and rebuild for it.
        GoTo Tugi
    End Sub

    ''' <summary>
    ''' Has an empty body, so calling it has no effect.
    ''' </summary>
    Private Sub EmptyHandler()

    End Sub
End Class
End Namespace
