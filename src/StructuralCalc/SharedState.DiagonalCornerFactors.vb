' Sets a factor in column 8 of each row of KenkokuSetugo1 and KenkokuSetugo2 to 0.5, then raises
' it to 0.8 where that row's coordinates lie within SakuzuGosa of a reference position.
' NanameDesumiARI takes reference points from CadData lines of type 9, and each line's column 8
' decides which array it is tested against. NanameDesumiNASHI takes them from the XWidth or YWidth
' pairs, chosen by NanameSinData(NTori, 0). Both rewrite column 8 for rows 1 to
' KenkokuSetugoCount, so whichever runs last decides it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Namespace StructuralCalc
Partial Module SharedState
    Public Sub NanameDesumiARI()
        '========== 斜梁（傾斜梁のある場合） ==========
        Dim I, K As Integer

        For I = 1 To KenkokuSetugoCount

            ' Reset on every pass, so a row with no matching line keeps 0.5; a match only raises
            ' it to 0.8, and later matches leave it there.
            KenkokuSetugo2(I, 8) = 0.5                  'No Lines Corresponding
            KenkokuSetugo1(I, 8) = 0.5                  'No Lines Corresponding

            For K = 1 To LineCount

                If (CadData(K, 0) = 9) And (CadData(K, 8) = 1) Then
                    ' Closed ranges: with SakuzuGosa 2 and a line point at 100, 50, a row holding
                    ' 101.5 in column 1 and 48 in column 16 matches.
                    If (KenkokuSetugo1(I, 1) >= CadData(K, 1) - SakuzuGosa) And _
                       (KenkokuSetugo1(I, 1) <= CadData(K, 1) + SakuzuGosa) And _
                       (KenkokuSetugo1(I, 16) >= CadData(K, 2) - SakuzuGosa) And _
                       (KenkokuSetugo1(I, 16) <= CadData(K, 2) + SakuzuGosa) Then
                        KenkokuSetugo1(I, 8) = 0.8          'One Line Corresponciong
                    End If

                ElseIf (CadData(K, 0) = 9) And (CadData(K, 8) = 2) Then
                    If (KenkokuSetugo2(I, 1) >= CadData(K, 1) - SakuzuGosa) And _
                       (KenkokuSetugo2(I, 1) <= CadData(K, 1) + SakuzuGosa) And _
                       (KenkokuSetugo2(I, 16) >= CadData(K, 2) - SakuzuGosa) And _
                       (KenkokuSetugo2(I, 16) <= CadData(K, 2) + SakuzuGosa) Then
                        KenkokuSetugo2(I, 8) = 0.8          'One Line Corresponciong
                    End If
                End If
            Next K
        Next I

    End Sub


    Public Sub NanameDesumiNASHI()
        '============ 22-07-18 ====================
        Dim I As Integer

        For I = 1 To KenkokuSetugoCount

            KenkokuSetugo2(I, 8) = 0.5
            KenkokuSetugo1(I, 8) = 0.5

            If NanameSinData(NTori, 0) = 3 Then
                ' The test runs only when XWidth1 holds two different values, and XWidth2's pair
                ' is gated by that same check.
                If XWidth1(0) <> XWidth1(1) Then

                    If ((KenkokuSetugo2(I, 1) >= XWidth2(0) - SakuzuGosa) And (KenkokuSetugo2(I, 1) <= XWidth2(0) + SakuzuGosa)) Or _
                       ((KenkokuSetugo2(I, 1) >= XWidth2(1) - SakuzuGosa) And (KenkokuSetugo2(I, 1) <= XWidth2(1) + SakuzuGosa)) Then
                        KenkokuSetugo2(I, 8) = 0.8
                    End If

                    If ((KenkokuSetugo1(I, 1) >= XWidth1(0) - SakuzuGosa) And (KenkokuSetugo1(I, 1) <= XWidth1(0) + SakuzuGosa)) Or _
                       ((KenkokuSetugo1(I, 1) >= XWidth1(1) - SakuzuGosa) And (KenkokuSetugo1(I, 1) <= XWidth1(1) + SakuzuGosa)) Then
                        KenkokuSetugo1(I, 8) = 0.8
                    End If
                End If

            ElseIf NanameSinData(NTori, 0) = 4 Then
                ' Same as the X case but on column 16; any other NanameSinData value leaves every
                ' row at 0.5.
                If YWidth1(0) <> YWidth1(1) Then

                    If ((KenkokuSetugo2(I, 16) >= YWidth2(0) - SakuzuGosa) And (KenkokuSetugo2(I, 16) <= YWidth2(0) + SakuzuGosa)) Or _
                       ((KenkokuSetugo2(I, 16) >= YWidth2(1) - SakuzuGosa) And (KenkokuSetugo2(I, 16) <= YWidth2(1) + SakuzuGosa)) Then
                        KenkokuSetugo2(I, 8) = 0.8
                    End If
                    If ((KenkokuSetugo1(I, 16) >= YWidth1(0) - SakuzuGosa) And (KenkokuSetugo1(I, 16) <= YWidth1(0) + SakuzuGosa)) Or _
                       ((KenkokuSetugo1(I, 16) >= YWidth1(1) - SakuzuGosa) And (KenkokuSetugo1(I, 16) <= YWidth1(1) + SakuzuGosa)) Then
                        KenkokuSetugo1(I, 8) = 0.8
                    End If
                End If
            End If

        Next I


    End Sub

End Module
End Namespace
