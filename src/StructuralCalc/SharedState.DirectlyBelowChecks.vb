' Checks whether a probe segment or point from ProbeBounds is backed by a line in CadData, and
' whether an axis line in SinData lies on a type-4 line. The two probe checks read the probe from
' ProbeBounds(1) to ProbeBounds(4) and the level from ProbeBounds(5). They scan entries 1 to
' LineCount for the level one below, matching coordinates within SakuzuGosa. On a match they set
' ProbeBounds(0) to 1 and stop; they never clear it, so an earlier 1 persists. Ippan_TorisinChk
' reports its result by overwriting TorisinHenNO.
Namespace StructuralCalc
Partial Module SharedState





    ''' <summary>
    ''' Reports in ProbeBounds(0) whether a horizontal or vertical probe segment overlaps a parallel
    ''' type-4 line on the level below. Overlap means one segment's span lies inside the other's,
    ''' within tolerance.
    ''' </summary>
    Public Sub TyokkaKabeHantei()
        Dim i As Integer

        ' Horizontality is tested by exact equality. A probe where both coordinates match, a
        ' point, takes this branch. A diagonal probe matches neither branch, so nothing is
        ' searched.
        If ProbeBounds(2) = ProbeBounds(4) Then             'その線と平行な線を調査
            For i = 1 To LineCount
                ' The candidate must be exactly horizontal with CadData(i, 20) = 0. Its y only has
                ' to fall within SakuzuGosa of the probe's y.
                If CadData(i, 8) = (ProbeBounds(5) - 1) And CadData(i, 0) = 4 And CadData(i, 20) = 0 And CadData(i, 2) = CadData(i, 4) And _
                    CadData(i, 2) >= (ProbeBounds(2) - SakuzuGosa) And CadData(i, 2) <= (ProbeBounds(2) + SakuzuGosa) Then
                    ' The line's x order decides which end is the lower bound. Lines with equal x
                    ' ends go to the ElseIf branches.
                    If CadData(i, 1) < CadData(i, 3) Then
                        ' Probe inside line. With SakuzuGosa 1, probe x 0..500 and line x
                        ' -0.5..500.4: 0 >= -1.5 and 500 <= 501.4, so it matches.
                        If (ProbeBounds(1) >= (CadData(i, 1) - SakuzuGosa)) And (ProbeBounds(3) >= (CadData(i, 1) - SakuzuGosa)) And (ProbeBounds(1) <= (CadData(i, 3) + SakuzuGosa)) And (ProbeBounds(3) <= (CadData(i, 3) + SakuzuGosa)) Then
                            ProbeBounds(0) = 1
                            Exit For
                        ElseIf (CadData(i, 1) >= (ProbeBounds(1) - SakuzuGosa)) And (CadData(i, 3) >= (ProbeBounds(1) - SakuzuGosa)) And (CadData(i, 1) <= (ProbeBounds(3) + SakuzuGosa)) And (CadData(i, 3) <= (ProbeBounds(3) + SakuzuGosa)) Then
                            ProbeBounds(0) = 1
                            Exit For
                        End If
                    ElseIf (ProbeBounds(1) >= (CadData(i, 3) - SakuzuGosa)) And (ProbeBounds(3) >= (CadData(i, 3) - SakuzuGosa)) And (ProbeBounds(1) <= (CadData(i, 1) + SakuzuGosa)) And (ProbeBounds(3) <= (CadData(i, 1) + SakuzuGosa)) Then
                        ProbeBounds(0) = 1
                        Exit For
                    ElseIf (CadData(i, 1) >= (ProbeBounds(3) - SakuzuGosa)) And (CadData(i, 3) >= (ProbeBounds(3) - SakuzuGosa)) And (CadData(i, 1) <= (ProbeBounds(1) + SakuzuGosa)) And (CadData(i, 3) <= (ProbeBounds(1) + SakuzuGosa)) Then
                        ProbeBounds(0) = 1
                        Exit For
                    End If
                End If
            Next
        ElseIf ProbeBounds(1) = ProbeBounds(3) Then         'その線と平行な線を調査
            For i = 1 To LineCount
                If CadData(i, 8) = (ProbeBounds(5) - 1) And CadData(i, 0) = 4 And CadData(i, 20) = 0 And CadData(i, 1) = CadData(i, 3) And _
                    CadData(i, 1) >= (ProbeBounds(1) - SakuzuGosa) And CadData(i, 1) <= (ProbeBounds(1) + SakuzuGosa) Then
                    If CadData(i, 2) < CadData(i, 4) Then
                        If (ProbeBounds(2) >= (CadData(i, 2) - SakuzuGosa)) And (ProbeBounds(4) >= (CadData(i, 2) - SakuzuGosa)) And (ProbeBounds(2) <= (CadData(i, 4) + SakuzuGosa)) And (ProbeBounds(4) <= (CadData(i, 4) + SakuzuGosa)) Then
                            ProbeBounds(0) = 1
                            Exit For
                        ElseIf (CadData(i, 2) >= (ProbeBounds(2) - SakuzuGosa)) And (CadData(i, 4) >= (ProbeBounds(2) - SakuzuGosa)) And (CadData(i, 2) <= (ProbeBounds(4) + SakuzuGosa)) And (CadData(i, 4) <= (ProbeBounds(4) + SakuzuGosa)) Then
                            ProbeBounds(0) = 1
                            Exit For
                        End If
                    ElseIf (ProbeBounds(2) >= (CadData(i, 4) - SakuzuGosa)) And (ProbeBounds(4) >= (CadData(i, 4) - SakuzuGosa)) And (ProbeBounds(2) <= (CadData(i, 2) + SakuzuGosa)) And (ProbeBounds(4) <= (CadData(i, 2) + SakuzuGosa)) Then
                        ProbeBounds(0) = 1
                        Exit For
                    ElseIf (CadData(i, 2) >= (ProbeBounds(4) - SakuzuGosa)) And (CadData(i, 4) >= (ProbeBounds(4) - SakuzuGosa)) And (CadData(i, 2) <= (ProbeBounds(2) + SakuzuGosa)) And (CadData(i, 4) <= (ProbeBounds(2) + SakuzuGosa)) Then
                        ProbeBounds(0) = 1
                        Exit For
                    End If
                End If
            Next
        End If

    End Sub

    '//-------２０１１．７．１９－－－－－－－－－－－－－－－－－－－－－
    Public Sub TyokkaHasiraHantei()
        Dim i As Integer

        ' Reports whether the probe point (ProbeBounds(1), ProbeBounds(2)) coincides, within
        ' SakuzuGosa per axis, with an endpoint of a type-4 or type-6 entry on the level below.
        For i = 1 To LineCount
            If (CadData(i, 8) = (ProbeBounds(5) - 1) And (CadData(i, 0) = 4 Or CadData(i, 0) = 6)) Then
                ' The start point is compared for both types.
                If (ProbeBounds(1) >= (CadData(i, 1) - SakuzuGosa) And ProbeBounds(1) <= (CadData(i, 1) + SakuzuGosa)) And (ProbeBounds(2) >= (CadData(i, 2) - SakuzuGosa) And ProbeBounds(2) <= (CadData(i, 2) + SakuzuGosa)) Then
                    ProbeBounds(0) = 1
                    Exit For
                ElseIf (CadData(i, 8) = (ProbeBounds(5) - 1) And (CadData(i, 0) = 4)) Then
                    If (ProbeBounds(1) >= (CadData(i, 3) - SakuzuGosa) And ProbeBounds(1) <= (CadData(i, 3) + SakuzuGosa)) And (ProbeBounds(2) >= (CadData(i, 4) - SakuzuGosa) And ProbeBounds(2) <= (CadData(i, 4) + SakuzuGosa)) Then
                        ProbeBounds(0) = 1
                        Exit For
                    End If
                End If

            End If
        Next

    End Sub

    Public Sub Ippan_TorisinChk()

        Dim i As Integer = 0

        ' Kind 1 means the SinData row holds an x coordinate in column 1. Unlike the probe checks,
        ' no level or column-20 filter applies here.
        If SinData(TorisinHenNO, 0) = 1 Then

            For i = 1 To LineCount
                ' Both x ends must be within SakuzuGosa of that x, so only lines running along
                ' that x, near vertical, match.
                If (CadData(i, 0) = 4) And (Val(CadData(i, 1)) - SakuzuGosa) <= Val(SinData(TorisinHenNO, 1)) And (Val(CadData(i, 1)) + SakuzuGosa) >= Val(SinData(TorisinHenNO, 1)) And _
                    (Val(CadData(i, 3)) - SakuzuGosa) <= Val(SinData(TorisinHenNO, 1)) And (Val(CadData(i, 3)) + SakuzuGosa) >= Val(SinData(TorisinHenNO, 1)) Then
                    ' Overwriting the row index with 1000 is how a match is signalled. The caller
                    ' loses the original index, and the sub exits at once.
                    TorisinHenNO = 1000
                    Exit Sub
                End If
            Next
        ElseIf SinData(TorisinHenNO, 0) = 2 Then
            For i = 1 To LineCount
                If (CadData(i, 0) = 4) And (Val(CadData(i, 2)) - SakuzuGosa) <= Val(SinData(TorisinHenNO, 2)) And (Val(CadData(i, 2)) + SakuzuGosa) >= Val(SinData(TorisinHenNO, 2)) And _
                    (Val(CadData(i, 4)) - SakuzuGosa) <= Val(SinData(TorisinHenNO, 2)) And (Val(CadData(i, 4)) + SakuzuGosa) >= Val(SinData(TorisinHenNO, 2)) Then
                    TorisinHenNO = 1000
                    Exit Sub
                End If
            Next
        End If

    End Sub

End Module
End Namespace
