' Works on the form's shared CAD line table and 40-row wall table: it tallies qualifying column
' records into two label counts, turns grade and category values into a 1/0 reinforcement
' judgement, decodes a Base64 work key in place, and checks wall rows to set HasWallMatch.
' SharedState.TaiShindan (1 or 2) picks which rule set each judgement and wall method applies;
' other values leave their results at the reset defaults. None of these methods calls another, so
' callers must first fill SharedState.CadData rows 1 to LineCount and KabeYoso rows 0 to 39.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "変数など"
#End Region

#Region "柱計算"
    ''' <summary>
    ''' Counts type-6 CAD rows into a total and a damaged subset and writes both to the labels. Each
    ''' row is tested by two parallel rule blocks that share one threshold table: one block reads
    ''' columns 22/23/24 and the other reads 15/16/17. Columns 9 and 10 select the row of that
    ''' table.
    ''' </summary>
    Private Sub UpdateColumnCounts()
        '*** 柱本数集計処理 ***
        Dim i As Integer
        ' ke(0) holds the total count and ke(1) the damaged count. Because they are Object, the
        ' additions are late-bound, and the values are turned into text by the concatenation when
        ' the labels are set.
        Dim ke(1) As Object
        ke(0) = 0
        ke(1) = 0

        ' Flag2 records that the first block already counted the row in ke(0), and Flag1 that it
        ' counted the row in ke(1). The second block checks them so one row never adds more than 1
        ' to either counter.
        Dim Flag1 As Boolean
        Dim Flag2 As Boolean

        ' CadData rows are 1-based here; row 0 is not read, and a LineCount of 0 leaves both
        ' counts at 0.
        For i = 1 To SharedState.LineCount
            Flag1 = False
            Flag2 = False

            If (SharedState.CadData(i, 0) = 6) Then
                ' First block: column 22 = 1 puts the row into the total. Whether it is damaged
                ' then depends on columns 9 and 10 together with the pair in columns 23 (kind 1 or
                ' 2) and 24 (value to compare).
                If (SharedState.CadData(i, 22) = 1) Then
                    ke(0) = ke(0) + 1
                    Flag2 = True

                    ' When column 9 is 1, any row that entered the total is also counted as
                    ' damaged, with no further test.
                    If (SharedState.CadData(i, 9) = 1) Then
                        ke(1) = ke(1) + 1
                        Flag1 = True
                    ElseIf (SharedState.CadData(i, 9) = 2) Then
                        ' Example: with column 9 = 2 and column 10 = 1, kind 1 needs column 24 =
                        ' 6, while kind 2 accepts 3 to 6. So 23 = 2 and 24 = 3 is counted, but 23
                        ' = 1 and 24 = 3 is not.
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 23) = 1) Then
                                If (SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            ElseIf (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 3 Or SharedState.CadData(i, 24) = 4 Or SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            ' With column 10 at 2 or 3, kind 1 is never counted, and kind 2 needs
                            ' a value of 4, 5 or 6.
                            If (SharedState.CadData(i, 23) = 1) Then
                            ElseIf (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 4 Or SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                            If (SharedState.CadData(i, 23) = 1) Then
                            ElseIf (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 4 Or SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        End If
                    ElseIf (SharedState.CadData(i, 9) = 3) Then
                        ' For column 9 = 3, the required value rises as column 10 rises: 4 to 6
                        ' when column 10 is 1, and 5 or 6 when it is 2 or 3. Kind 1 never
                        ' qualifies.
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 23) = 1) Then
                            ElseIf (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 4 Or SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            If (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                            If (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        End If
                    ElseIf (SharedState.CadData(i, 9) = 4) Then
                        ' For column 9 = 4, column 10 = 1 needs kind 2 with 5 or 6, and column 10
                        ' = 2 needs kind 2 with 6. Column 10 = 3 never counts the row as damaged.
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 5 Or SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            If (SharedState.CadData(i, 23) = 2) Then
                                If (SharedState.CadData(i, 24) = 6) Then
                                    ke(1) = ke(1) + 1
                                    Flag1 = True
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                        End If
                    End If
                End If

                ' Second block: the same table, but driven by columns 15, 16 and 17. Example: a
                ' row with columns 22 = 1, 15 = 1 and 9 = 1 sets both flags in the first block, so
                ' here nothing more is added and the counts stay at 1 and 1, not 2 and 2.
                If (SharedState.CadData(i, 15) = 1) Then
                    If (Flag2 = False) Then ke(0) = ke(0) + 1

                    If (SharedState.CadData(i, 9) = 1) Then
                        ' Column 9 = 1 again counts unconditionally, unless Flag1 shows the row
                        ' was already counted.
                        If (Flag1 = False) Then ke(1) = ke(1) + 1
                    ElseIf (SharedState.CadData(i, 9) = 2) Then
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 16) = 1) Then
                                If (SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            ElseIf (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 3 Or SharedState.CadData(i, 17) = 4 Or SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            If (SharedState.CadData(i, 16) = 1) Then
                            ElseIf (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 4 Or SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                            If (SharedState.CadData(i, 16) = 1) Then
                            ElseIf (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 4 Or SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        End If
                    ElseIf (SharedState.CadData(i, 9) = 3) Then
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 16) = 1) Then
                            ElseIf (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 4 Or SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            If (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                            If (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        End If
                    ElseIf (SharedState.CadData(i, 9) = 4) Then
                        If (SharedState.CadData(i, 10) = 1) Then
                            If (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 5 Or SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 2) Then
                            If (SharedState.CadData(i, 16) = 2) Then
                                If (SharedState.CadData(i, 17) = 6) Then
                                    If (Flag1 = False) Then ke(1) = ke(1) + 1
                                End If
                            End If
                        ElseIf (SharedState.CadData(i, 10) = 3) Then
                        End If
                    End If
                End If
            End If
        Next i

        ' The damaged count goes to one label and the total to the other, each followed by the
        ' text from Messages.oin().
        Label精密独立柱損傷.Text = ke(1) & Messages.oin()
        Label精密独立柱総本数.Text = ke(0) & Messages.oin()
    End Sub


    ''' <summary>
    ''' Sets JudgeResult to 1 when the current mode, span, category and the three grades match one
    ''' of the listed combinations. Otherwise it stays 0, including for any value outside the tested
    ''' ranges.
    ''' </summary>
    Private Sub EvaluateJudgement()
        '
        'JudgeResult
        '1:補強する。　0:補強しない。
        '
        JudgeResult = 0

        ' Mode 1 ignores CategoryLevel. Its two span cases differ only when FirstGrade = 1 and
        ' SecondGrade = 2, where span 30 accepts ThirdGrade of 5 or more and every other span
        ' needs exactly 6.
        If (SharedState.TaiShindan = 1) Then
            If (SpanLength = 30) Then
                If (FirstGrade = 1) Then
                    If (SecondGrade = 1) Then
                        JudgeResult = 1
                    ElseIf (SecondGrade = 2) Then
                        ' Example: FirstGrade 1, SecondGrade 2 and ThirdGrade 5 give 1 with
                        ' SpanLength 30. With any other span the same values give 0.
                        If (ThirdGrade >= 5) Then
                            JudgeResult = 1
                        End If
                    End If
                ElseIf (FirstGrade = 2) Then
                    ' Under FirstGrade = 2, a higher SecondGrade needs a higher ThirdGrade: any
                    ' value for 1, 3 or more for 2, 4 or more for 3, and exactly 6 for 4.
                    If (SecondGrade = 1) Then
                        JudgeResult = 1
                    ElseIf (SecondGrade = 2) Then
                        If (ThirdGrade >= 3) Then
                            JudgeResult = 1
                        End If
                    ElseIf (SecondGrade = 3) Then
                        If (ThirdGrade >= 4) Then
                            JudgeResult = 1
                        End If
                    ElseIf (SecondGrade = 4) Then
                        If (ThirdGrade = 6) Then
                            JudgeResult = 1
                        End If
                    End If

                End If
            Else
                If (FirstGrade = 1) Then
                    If (SecondGrade = 1) Then
                        JudgeResult = 1
                    ElseIf (SecondGrade = 2) Then
                        If (ThirdGrade = 6) Then
                            JudgeResult = 1
                        End If
                    End If
                ElseIf (FirstGrade = 2) Then
                    If (SecondGrade = 1) Then
                        JudgeResult = 1
                    ElseIf (SecondGrade = 2) Then
                        If (ThirdGrade >= 3) Then
                            JudgeResult = 1
                        End If
                    ElseIf (SecondGrade = 3) Then
                        If (ThirdGrade >= 4) Then
                            JudgeResult = 1
                        End If
                    ElseIf (SecondGrade = 4) Then
                        If (ThirdGrade = 6) Then
                            JudgeResult = 1
                        End If
                    End If

                End If
            End If
        ElseIf (SharedState.TaiShindan = 2) Then
            ' Mode 2 also splits on CategoryLevel 1 to 3; any other category leaves 0.
            ' CategoryLevel 3 uses the same rules for both spans.
            If (SpanLength = 30) Then
                ' With CategoryLevel 1, FirstGrade 1 needs SecondGrade 1, or SecondGrade 2 with
                ' ThirdGrade 6.
                If (CategoryLevel = 1) Then
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade = 6) Then
                                JudgeResult = 1
                            End If
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 3) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 4) Then
                            If (ThirdGrade = 6) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                ElseIf (CategoryLevel = 2) Then
                    ' With CategoryLevel 2 or 3, FirstGrade = 1 yields 1 only when SecondGrade =
                    ' 1.
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 5) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                ElseIf (CategoryLevel = 3) Then
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 5) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                End If
            Else
                ' For spans other than 30, CategoryLevel 1 relaxes SecondGrade 4 to ThirdGrade of
                ' 5 or more, where span 30 needs exactly 6.
                If (CategoryLevel = 1) Then
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade = 6) Then
                                JudgeResult = 1
                            End If
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 3) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 4) Then
                            If (ThirdGrade >= 5) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                ElseIf (CategoryLevel = 2) Then
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 5) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 4) Then
                            ' This SecondGrade 4 case exists only for CategoryLevel 2 with spans
                            ' other than 30. The same inputs at span 30 give 0.
                            If (ThirdGrade = 6) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                ElseIf (CategoryLevel = 3) Then
                    If (FirstGrade = 1) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        End If
                    ElseIf (FirstGrade = 2) Then
                        If (SecondGrade = 1) Then
                            JudgeResult = 1
                        ElseIf (SecondGrade = 2) Then
                            If (ThirdGrade >= 4) Then
                                JudgeResult = 1
                            End If
                        ElseIf (SecondGrade = 3) Then
                            If (ThirdGrade >= 5) Then
                                JudgeResult = 1
                            End If
                        End If

                    End If
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Replaces SharedState.WorkKeyB with the UTF-8 text decoded from its Base64 content.
    ''' </summary>
    Private Sub DecodeBase64Field()
        Dim str As String
        Dim bytes As Byte()

        str = SharedState.WorkKeyB
        ' Convert.FromBase64String throws FormatException if the text is not valid Base64. Because
        ' the result overwrites the same field, a second call would try to decode text that is
        ' already plain.
        bytes = Convert.FromBase64String(str)
        SharedState.WorkKeyB = System.Text.Encoding.UTF8.GetString(bytes)

    End Sub


    ''' <summary>
    ''' Sets HasWallMatch when any of the 40 wall rows meets the current mode's test. In mode 1 a
    ''' match also clears earlier results from the CAD rows and wall rows.
    ''' </summary>
    Private Sub PrepareWallCheck()
        Dim i As Integer

        ' The flag is reset first so that a run with no match, or with a mode other than 1 or 2,
        ' reports False.
        HasWallMatch = False

        If (SharedState.TaiShindan = 1) Then
            For i = 0 To 39
                ' Mode 1 matches a row whose column 6 is positive and whose column 11 holds a
                ' positive number. Val reads only leading numeric text, so blank or non-numeric
                ' text counts as 0. Because And is used, both tests run on every row.
                If (SharedState.KabeYoso(i, 6) > 0 And Val(SharedState.KabeYoso(i, 11)) > 0) Then GoTo Deteta
            Next i
            ' No qualifying row means nothing is cleared and HasWallMatch stays False.
            Exit Sub
Deteta:
            HasWallMatch = True
            '入力線をクリアする
            If (SharedState.LineCount <> 0) Then
                For i = 1 To SharedState.LineCount
                    ' Only CAD rows of type 4 or 201 have their columns 20 and 21 zeroed; all
                    ' other rows are left unchanged.
                    If (SharedState.CadData(i, 0) = 4 _
                   Or SharedState.CadData(i, 0) = 201) Then
                        SharedState.CadData(i, 20) = 0
                        SharedState.CadData(i, 21) = 0
                    End If
                Next i
            End If

            '計算結果を初期化する
            For i = 0 To 39
                ' Zeroes result columns 8 to 11 on all 40 rows. This includes column 11, the
                ' column tested above, so calling this again in mode 1 finds no match until those
                ' values are filled again.
                SharedState.KabeYoso(i, 8) = 0
                SharedState.KabeYoso(i, 9) = 0
                SharedState.KabeYoso(i, 10) = 0
                SharedState.KabeYoso(i, 11) = 0
            Next i
        ElseIf (SharedState.TaiShindan = 2) Then
            For i = 0 To 39
                ' Mode 2 looks for the reverse case, a row with a positive column 6 and column 11
                ' reading as 0. It only sets the flag and changes no data.
                If (SharedState.KabeYoso(i, 6) > 0 And Val(SharedState.KabeYoso(i, 11)) = 0) Then GoTo Detetb
            Next i
            Exit Sub
Detetb:
            HasWallMatch = True

        End If

    End Sub

#End Region

End Class
End Namespace
