Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Joint calculation (N value) for the joints of the selected axis, KenkokuSetugo1 (floor 1)
    ''' and KenkokuSetugo2 (floor 2), rows 1 to KenkokuSetugoCount. Column 6 is the difference of
    ''' the wall ratings on the two sides (columns 2 and 4), column 7 the brace correction, column
    ''' 8 the factor B, column 9 the value L, column 10 (A + correction) x B, column 11 the sum of
    ''' both floors, column 22 the same for snow, column 12 the N value and column 13 the
    ''' hardware symbol from KanaITIRAN row 0.
    ''' </summary>
    Public Sub SetugoKeisanAll()
        Dim i As Integer
        Dim n As Single

        If Val(KenkokuSetugoCount) = 0 Then Exit Sub

        If SumiKakuChk = True Then
            NanameDesumiARI()
        Else
            NanameDesumiNASHI()
        End If
        NanameL()
        SetugoKeisanAllahosei2()

        For i = 1 To KenkokuSetugoCount
            KenkokuSetugo1(i, 6) = Math.Abs(Val(KenkokuSetugo1(i, 2)) - Val(KenkokuSetugo1(i, 4)))
            KenkokuSetugo2(i, 6) = Math.Abs(Val(KenkokuSetugo2(i, 2)) - Val(KenkokuSetugo2(i, 4)))
            KenkokuSetugo1(i, 10) = Fix((Val(KenkokuSetugo1(i, 6)) + Val(KenkokuSetugo1(i, 7))) * Val(KenkokuSetugo1(i, 8)) * 100 + 0.001) / 100
            KenkokuSetugo2(i, 10) = Fix((Val(KenkokuSetugo2(i, 6)) + Val(KenkokuSetugo2(i, 7))) * Val(KenkokuSetugo2(i, 8)) * 100 + 0.001) / 100
            KenkokuSetugo1(i, 21) = KenkokuSetugo1(i, 9)

            KeisanNo1 = i
            KeisanNo2 = i
            N1N2Keisan()
            N1N2KeisanSekisetu()

            ' Floor 2 (or a one-storey building's floor 1) carries only its own storey.
            n = Val(KenkokuSetugo2(i, 10)) - Val(KenkokuSetugo2(i, 9))
            KenkokuSetugo2(i, 12) = Fix(n * 100) / 100
            If Kaidate = 0 Then
                n = Val(KenkokuSetugo1(i, 10)) - Val(KenkokuSetugo1(i, 9))
            Else
                n = Val(KenkokuSetugo1(i, 11)) - Val(KenkokuSetugo1(i, 9))
            End If
            KenkokuSetugo1(i, 12) = Fix(n * 100) / 100
            KenkokuSetugo1(i, 13) = KanamonoFugo(Val(KenkokuSetugo1(i, 12)))
            KenkokuSetugo2(i, 13) = KanamonoFugo(Val(KenkokuSetugo2(i, 12)))
        Next i
    End Sub

    ''' <summary>
    ''' Hardware symbol for an N value: KanaITIRAN(0, 0) up to 0, then the limits 0.65, 1.0, 1.4,
    ''' 1.6, 1.8, 2.8, 3.7, 4.7 and 5.6, and KanaITIRAN(0, 10) above. The joint summaries count the
    ''' results against these symbols; Kanamono(k) is the hardware named for symbol k.
    ''' </summary>
    Private Function KanamonoFugo(ByVal n As Single) As String
        Dim limits() As Single = {0, 0.65, 1.0, 1.4, 1.6, 1.8, 2.8, 3.7, 4.7, 5.6}
        Dim k As Integer
        For k = 0 To 9
            If n <= limits(k) Then Return KanaITIRAN(0, k)
        Next k
        Return KanaITIRAN(0, 10)
    End Function

End Module
End Namespace
