' Assigns a coefficient in column 9 of both KenkokuSetugo1 and KenkokuSetugo2 for every row,
' choosing among 0.4, 0.6, 1 and 1.2 from the row's position. NanameSinData(NTori, 0) sets the
' mode: 3 tests column 1 against XWidth1/XWidth2, 4 tests column 16 against YWidth1/YWidth2, and
' each mode splits again on whether its two width-2 entries are equal. Inside each branch, the
' column-15 text compared with Messages.isr() picks one rule set. SumiKakuChk decides whether
' type-9 CadData points are searched for the row's coordinates, and L1HasiraCHK gates the 1.2
' value. All shared arrays, counts and SakuzuGosa must be filled before the call.
Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Each row from 1 to KenkokuSetugoCount is decided on its own. A row whose mode is neither 3
    ''' nor 4 keeps only the defaults set at the top of the loop.
    ''' </summary>
    Sub NanameL()

        Dim i As Integer
        Dim k As Integer
        ' Holds the column-15 text for the current row. It is cleared on each pass so a previous
        ' row's text never reaches a Messages.isr() comparison.
        Dim HaichiChk As String = ""

        For i = 1 To KenkokuSetugoCount
            ' LLength is cleared for each row, but nothing else in this routine reads or writes
            ' it.
            LLength = 0
            ' Defaults for every row: 0.6 in the second table and 1 in the first. The branches
            ' below only overwrite these, so a row that meets no rule keeps 1 in KenkokuSetugo1
            ' column 9.
            KenkokuSetugo2(i, 9) = 0.6
            KenkokuSetugo1(i, 9) = 1
            HaichiChk = ""
            ' Val returns 0 for text that does not start with a number, so only such text (or a
            ' literal zero) is copied. A numeric entry such as "12" leaves HaichiChk as the empty
            ' string set above.
            If Val(KenkokuSetugo2(i, 15)) = 0 Then HaichiChk = KenkokuSetugo2(i, 15)
            ' Mode 3 works on the X coordinate in column 1. When XWidth2(0) equals XWidth2(1) the
            ' two bounds coincide and this branch applies; unequal bounds fall through to the next
            ' ElseIf.
            If NanameSinData(NTori, 0) = 3 And XWidth2(0) = XWidth2(1) Then
                '芯出シの場合
                If HaichiChk = Messages.isr() Then
                    '柱の場合
                    If SumiKakuChk = True Then
                        '角を考慮する場合

                        For k = 1 To LineCount
                            ' Only CAD rows of kind 9 tagged 1 in column 8 are compared with the
                            ' first table's point. Searches for the second table's point use tag 2
                            ' instead.
                            If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                ' The point matches inside a square of half-width SakuzuGosa. With
                                ' SakuzuGosa 2 and CAD point (100, 50), a row at (101.5, 49)
                                ' matches, while one at (103, 50) does not.
                                If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo1(i, 9) = 0.6
                                    ' Jumping to L0 ends this row at once, so no later assignment
                                    ' can replace the 0.6.
                                    GoTo L0
                                End If
                            End If
                        Next k
                        ' Reached only when no tag-1 point matched. With L1HasiraCHK False, a
                        ' match of the second table's point against tag-2 CAD rows raises the
                        ' value to 1.2; otherwise it stays 1.
                        If L1HasiraCHK = False Then
                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 2 Then
                                    If KenkokuSetugo2(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo2(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo2(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo2(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 1.2
                                        ' Exit For leaves only the CAD search. The first match is
                                        ' enough, and the row then finishes normally.
                                        Exit For
                                    End If
                                End If
                            Next k
                        End If

                    Else
                        '角を考慮しない場合
                        If L1HasiraCHK = False Then
                            '柱割してる場合
                            KenkokuSetugo1(i, 9) = 1.2
                        End If

                        ' VB evaluates And before Or, so this reads as "within tolerance of
                        ' XWidth1(0)" or "within tolerance of XWidth1(1)". A hit replaces the 1.2
                        ' set just above with 0.6, so the order of these two steps matters.
                        If KenkokuSetugo1(i, 1) >= XWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 1) >= XWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(1) + SakuzuGosa Then
                            KenkokuSetugo1(i, 9) = 0.6
                        End If

                    End If

                Else
                    '間柱の場合
                    If KenkokuSetugo1(i, 1) >= XWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 1) >= XWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(1) + SakuzuGosa Then

                        ' Only rows lying on an XWidth1 edge reach this test. Rows away from both
                        ' edges get 0.6 in the Else below.
                        If SumiKakuChk = True Then
                            '角を考慮する場合

                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                    If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 0.4
                                        GoTo L0
                                    End If
                                End If
                            Next k
                            ' No tag-1 CAD point matched, so an edge row gets 0.6 rather than 0.4.
                            KenkokuSetugo1(i, 9) = 0.6
                        Else
                            ' Without the corner search, every edge row in this branch gets 0.4.
                            KenkokuSetugo1(i, 9) = 0.4
                        End If
                    Else
                        KenkokuSetugo1(i, 9) = 0.6
                    End If
                End If

            ElseIf NanameSinData(NTori, 0) = 3 Then
                '通し
                If KenkokuSetugo2(i, 1) >= XWidth2(0) - SakuzuGosa And KenkokuSetugo2(i, 1) <= XWidth2(0) + SakuzuGosa Or KenkokuSetugo2(i, 1) >= XWidth2(1) - SakuzuGosa And KenkokuSetugo2(i, 1) <= XWidth2(1) + SakuzuGosa Then
                    ' This step sets the second table's value first. Its result is read later in
                    ' the same row by the "= 0.4" tests that decide 1.2, so it must run before the
                    ' first table's step.
                    If SumiKakuChk = True Then
                        '角を考慮
                        For k = 1 To LineCount
                            If CadData(k, 0) = 9 And CadData(k, 8) = 2 Then
                                If KenkokuSetugo2(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo2(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo2(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo2(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo2(i, 9) = 0.4
                                    Exit For
                                End If
                            End If
                        Next k
                    Else
                        ' Without the corner search, any second-table row on an XWidth2 edge gets
                        ' 0.4.
                        KenkokuSetugo2(i, 9) = 0.4
                    End If
                End If
                '通し側
                If KenkokuSetugo1(i, 1) >= XWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 1) >= XWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= XWidth1(1) + SakuzuGosa Then
                    ' Rows on an XWidth1 edge split here by the column-15 text. Rows off both
                    ' edges are handled by the two ElseIf clauses at the end of this block.
                    If HaichiChk = Messages.isr() Then
                        '部材振り分け
                        If SumiKakuChk = True Then
                            '角を考慮
                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                    If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 0.6
                                        GoTo L0
                                    End If
                                End If
                            Next k
                            '間柱振り分け
                            If L1HasiraCHK = False And KenkokuSetugo2(i, 9) = 0.4 Then
                                ' 1.2 needs all three conditions: no corner match above,
                                ' L1HasiraCHK False, and the second table already lowered to 0.4
                                ' on an XWidth2 edge. Otherwise the default 1 stays.
                                KenkokuSetugo1(i, 9) = 1.2
                            End If
                        Else
                            '角を考慮せず
                            KenkokuSetugo1(i, 9) = 0.6
                        End If
                    ElseIf SumiKakuChk = True Then
                        '間柱側
                        '角を考慮
                        For k = 1 To LineCount
                            If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo1(i, 9) = 0.4
                                    GoTo L0
                                End If
                            End If
                        Next k
                        ' After a failed corner search, a row outside the XWidth2 span gets 0.6.
                        ' For example, X = 90 with XWidth2 (100, 200) and tolerance 2 gives 0.6,
                        ' while X = 150 keeps the default 1.
                        If KenkokuSetugo1(i, 1) < XWidth2(0) - SakuzuGosa Or KenkokuSetugo1(i, 1) > XWidth2(1) + SakuzuGosa Then
                            KenkokuSetugo1(i, 9) = 0.6
                        End If
                    Else
                        '角を考慮せず
                        KenkokuSetugo1(i, 9) = 0.4
                    End If
                ElseIf HaichiChk <> Messages.isr() And (KenkokuSetugo1(i, 1) < XWidth2(0) - SakuzuGosa Or KenkokuSetugo1(i, 1) > XWidth2(1) + SakuzuGosa) Then
                    ' Off both XWidth1 edges, a row not matching Messages.isr() and lying outside
                    ' the XWidth2 span gets 0.6. Inside the span it keeps 1.
                    KenkokuSetugo1(i, 9) = 0.6
                ElseIf L1HasiraCHK = False And HaichiChk = Messages.isr() And KenkokuSetugo2(i, 9) = 0.4 Then
                    ' For matching rows off the edges, 1.2 again depends on the second table
                    ' having been set to 0.4 earlier in this row.
                    KenkokuSetugo1(i, 9) = 1.2
                End If

            ElseIf NanameSinData(NTori, 0) = 4 And YWidth2(0) = YWidth2(1) Then
                ' Mode 4 repeats the mode-3 rules with column 16 tested against YWidth1 and
                ' YWidth2. The CAD point search still compares both column 1 and column 16.
                If HaichiChk = Messages.isr() Then
                    '柱の場合
                    If SumiKakuChk = True Then
                        '角を考慮する場合

                        For k = 1 To LineCount
                            If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo1(i, 9) = 0.6
                                    GoTo L0
                                End If
                            End If
                        Next k
                        If L1HasiraCHK = False Then
                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 2 Then
                                    If KenkokuSetugo2(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo2(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo2(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo2(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 1.2
                                        Exit For
                                    End If
                                End If
                            Next k
                        End If

                    Else
                        '角を考慮しない場合
                        If L1HasiraCHK = False Then
                            '柱割してる場合
                            KenkokuSetugo1(i, 9) = 1.2
                        End If

                        ' Same And-before-Or reading as the X version. An edge hit overrides the
                        ' 1.2 set just before.
                        If KenkokuSetugo1(i, 16) >= YWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 16) >= YWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(1) + SakuzuGosa Then
                            KenkokuSetugo1(i, 9) = 0.6
                        End If
                    End If

                Else
                    '間柱の場合
                    If KenkokuSetugo1(i, 16) >= YWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 16) >= YWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(1) + SakuzuGosa Then
                        ' Only rows on a YWidth1 edge reach this test. Rows away from both edges
                        ' get 0.6 in the Else below.
                        If SumiKakuChk = True Then
                            '角を考慮する場合
                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                    If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 0.4
                                        GoTo L0
                                    End If
                                End If
                            Next k
                            ' No tag-1 CAD point matched, so an edge row gets 0.6 rather than 0.4.
                            KenkokuSetugo1(i, 9) = 0.6

                        Else
                            KenkokuSetugo1(i, 9) = 0.4
                        End If
                    Else
                        KenkokuSetugo1(i, 9) = 0.6
                    End If
                End If

            ElseIf NanameSinData(NTori, 0) = 4 Then
                '通し
                If KenkokuSetugo2(i, 16) >= YWidth2(0) - SakuzuGosa And KenkokuSetugo2(i, 16) <= YWidth2(0) + SakuzuGosa Or KenkokuSetugo2(i, 16) >= YWidth2(1) - SakuzuGosa And KenkokuSetugo2(i, 16) <= YWidth2(1) + SakuzuGosa Then
                    ' The second table's step for mode 4, run first for the same reason as in mode
                    ' 3: later tests read its 0.4.
                    If SumiKakuChk = True Then
                        '角を考慮
                        For k = 1 To LineCount
                            If CadData(k, 0) = 9 And CadData(k, 8) = 2 Then
                                If KenkokuSetugo2(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo2(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo2(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo2(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo2(i, 9) = 0.4
                                    Exit For
                                End If
                            End If
                        Next k
                    Else
                        KenkokuSetugo2(i, 9) = 0.4
                    End If
                End If
                '通し側
                If KenkokuSetugo1(i, 16) >= YWidth1(0) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(0) + SakuzuGosa Or KenkokuSetugo1(i, 16) >= YWidth1(1) - SakuzuGosa And KenkokuSetugo1(i, 16) <= YWidth1(1) + SakuzuGosa Then
                    ' Rows on a YWidth1 edge split by the column-15 text. Rows off both edges go
                    ' to the trailing ElseIf clauses.
                    If HaichiChk = Messages.isr() Then
                        '部材振り分け
                        If SumiKakuChk = True Then
                            '角を考慮
                            For k = 1 To LineCount
                                If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                    If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                        KenkokuSetugo1(i, 9) = 0.6
                                        GoTo L0
                                    End If
                                End If
                            Next k
                            '間柱振り分け
                            If L1HasiraCHK = False And KenkokuSetugo2(i, 9) = 0.4 Then
                                ' As in mode 3, 1.2 needs no corner match, L1HasiraCHK False, and
                                ' the second table at 0.4.
                                KenkokuSetugo1(i, 9) = 1.2
                            End If
                        Else
                            '角を考慮せず
                            KenkokuSetugo1(i, 9) = 0.6
                        End If
                    ElseIf SumiKakuChk = True Then
                        '間柱側
                        '角を考慮
                        For k = 1 To LineCount
                            If CadData(k, 0) = 9 And CadData(k, 8) = 1 Then
                                If KenkokuSetugo1(i, 1) >= CadData(k, 1) - SakuzuGosa And KenkokuSetugo1(i, 1) <= CadData(k, 1) + SakuzuGosa And KenkokuSetugo1(i, 16) >= CadData(k, 2) - SakuzuGosa And KenkokuSetugo1(i, 16) <= CadData(k, 2) + SakuzuGosa Then
                                    KenkokuSetugo1(i, 9) = 0.4
                                    GoTo L0
                                End If
                            End If
                        Next k
                        ' A row outside the YWidth2 span gets 0.6. Inside the span, the default 1
                        ' remains.
                        If HaichiChk <> Messages.isr() And (KenkokuSetugo1(i, 16) < YWidth2(0) - SakuzuGosa Or KenkokuSetugo1(i, 16) > YWidth2(1) + SakuzuGosa) Then
                            KenkokuSetugo1(i, 9) = 0.6
                        End If
                    Else
                        '角を考慮せず
                        KenkokuSetugo1(i, 9) = 0.4
                    End If
                ElseIf HaichiChk <> Messages.isr() And (KenkokuSetugo1(i, 16) < YWidth2(0) - SakuzuGosa Or KenkokuSetugo1(i, 16) > YWidth2(1) + SakuzuGosa) Then
                    KenkokuSetugo1(i, 9) = 0.6
                ElseIf L1HasiraCHK = False And HaichiChk = Messages.isr() And KenkokuSetugo2(i, 9) = 0.4 Then
                    ' The 1.2 rule for matching rows off the YWidth1 edges, tied to the second
                    ' table's 0.4 from earlier in this row.
                    KenkokuSetugo1(i, 9) = 1.2
                End If
            End If
' Target of every GoTo: a corner match ends the row here, skipping all remaining assignments, and
' the loop continues with the next row.
L0:
        Next i

    End Sub

End Module
End Namespace
