' Checks the line just stored as the last row of SharedState.CadData against each earlier row and
' removes the new row when the two overlap. Only earlier rows with the same column 0 value (4),
' the same SharedState.Kaisu and the same line mode in column 12 are compared. Modes 1 and 2
' compare one shared coordinate and a span, while modes 3 and 4 compare slopes and then test
' points against the other line extended. Full containment jumps to L2, and an end lying strictly
' inside the other line jumps to L0, which either finds matching endpoints (L2) or asks the user
' (L1). L2 shows an error, and L3 clears the row, decrements SharedState.LineCount and calls
' GamenSaihyoji, so the new row must already sit at index LineCount when this runs.
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ' 2線重複チェック
    Private Sub RemoveOverlappingLine()

        ' Index of the earlier row being compared. The new line is always row
        ' SharedState.LineCount, and rows start at 1.
        Dim INTI As Integer
        ' Column index used only at L3 to clear every column of the removed row.
        Dim soeji As Integer
        ' Tolerance in coordinate units, applied as plus or minus slablk in every comparison.
        ' Modes 1 and 2 widen spans by it for containment and narrow them by it for partial
        ' overlap.
        Dim slablk As Integer = 1
        If SharedState.LineCount >= 2 Then ' 重複チェックに必要な最小限の線数
            ' The loop stops at the first qualifying row that leads to a jump, so later rows are
            ' never examined once one row decides the outcome.
            For INTI = 1 To SharedState.LineCount - 1
                ' Rows whose column 0 is not 4, or whose column 8 differs from SharedState.Kaisu,
                ' are passed over without any geometric test.
                If SharedState.CadData(INTI, 0) = 4 And SharedState.CadData(INTI, 8) = SharedState.Kaisu Then
                    If SharedState.CadData(INTI, 12) = SharedState.CadData(SharedState.LineCount, 12) Then '線モードが同じなら
                        ' Mode 1 needs column 2 of both rows within slablk of each other. The span
                        ' then runs from column 1 to column 3, and the tests read column 1 as the
                        ' lower end of both rows.
                        If SharedState.CadData(SharedState.LineCount, 12) = 1 _
                        And SharedState.CadData(SharedState.LineCount, 2) >= SharedState.CadData(INTI, 2) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 2) <= SharedState.CadData(INTI, 2) + slablk Then
                            ' The new line lies inside the old span widened by slablk at both
                            ' ends. For example, old 0..10 and new 2..8 at nearly the same column
                            ' 2 value gives 2 >= -1 and 8 <= 11, which is a duplicate.
                            If SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) - slablk _
                            And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 3) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 1) - slablk _
                            And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 3) + slablk Then
                                GoTo L2
                            ElseIf SharedState.CadData(INTI, 1) >= SharedState.CadData(SharedState.LineCount, 1) - slablk _
                            And SharedState.CadData(INTI, 1) <= SharedState.CadData(SharedState.LineCount, 3) + slablk _
                            And SharedState.CadData(INTI, 3) >= SharedState.CadData(SharedState.LineCount, 1) - slablk _
                            And SharedState.CadData(INTI, 3) <= SharedState.CadData(SharedState.LineCount, 3) + slablk Then
                                ' The reverse case: the old line lies inside the new one, so the
                                ' new line adds nothing and is rejected the same way.
                                GoTo L2
                            ElseIf SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 3) - slablk Then
                                ' The new start lies strictly inside the old span narrowed by
                                ' slablk. For example, old 0..10 and new 5..20 gives 5 within
                                ' 1..9, so the pair goes to L0 as a possible partial overlap.
                                GoTo L0
                            ElseIf SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 1) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 3) - slablk Then
                                GoTo L0
                            Else
                                ' Neither end is inside. For example, old 0..10 and new 10.5..20
                                ' fails both 10.5 <= 9 and 20 <= 9, so lines meeting end to end
                                ' within slablk are not flagged.
                                Continue For
                            End If
                        ElseIf SharedState.CadData(SharedState.LineCount, 12) = 2 _
                        And SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 1) + slablk Then
                            ' Mode 2 mirrors mode 1 with the axes swapped. Column 1 must match
                            ' within slablk, and the span runs from column 2 to column 4, with
                            ' column 2 read as the lower end.
                            If SharedState.CadData(SharedState.LineCount, 2) >= SharedState.CadData(INTI, 2) - slablk _
                            And SharedState.CadData(SharedState.LineCount, 2) <= SharedState.CadData(INTI, 4) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 4) >= SharedState.CadData(INTI, 2) - slablk _
                            And SharedState.CadData(SharedState.LineCount, 4) <= SharedState.CadData(INTI, 4) + slablk Then
                                GoTo L2
                            ElseIf SharedState.CadData(INTI, 2) >= SharedState.CadData(SharedState.LineCount, 2) - slablk _
                            And SharedState.CadData(INTI, 2) <= SharedState.CadData(SharedState.LineCount, 4) + slablk _
                            And SharedState.CadData(INTI, 4) >= SharedState.CadData(SharedState.LineCount, 2) - slablk _
                            And SharedState.CadData(INTI, 4) <= SharedState.CadData(SharedState.LineCount, 4) + slablk Then
                                GoTo L2
                            ElseIf SharedState.CadData(SharedState.LineCount, 2) >= SharedState.CadData(INTI, 2) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 2) <= SharedState.CadData(INTI, 4) - slablk Then
                                GoTo L0
                            ElseIf SharedState.CadData(SharedState.LineCount, 4) >= SharedState.CadData(INTI, 2) + slablk _
                            And SharedState.CadData(SharedState.LineCount, 4) <= SharedState.CadData(INTI, 4) - slablk Then
                                GoTo L0
                            Else
                                Continue For
                            End If
                        ElseIf SharedState.CadData(SharedState.LineCount, 12) = 3 Then ' 斜め線
                            ' The slopes are held as Object, so the comparisons and arithmetic
                            ' below are resolved at run time.
                            Dim slope1 As Object = 0
                            Dim slope2 As Object = 0
                            ' lo is the old row's column (1 or 3) holding its smaller x, so a row
                            ' stored right to left is read in the new line's left-to-right order.
                            Dim lo As Integer = If(SharedState.CadData(INTI, 1) < SharedState.CadData(INTI, 3), 1, 3)
                            ' Both slopes are the column 4 minus column 2 difference over the
                            ' column 3 minus column 1 difference. Swapping a row's endpoints flips
                            ' both signs, so the ratio does not depend on the stored order.
                            slope1 = (SharedState.CadData(SharedState.LineCount, 4) - SharedState.CadData(SharedState.LineCount, 2)) / (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(SharedState.LineCount, 1))
                            slope2 = (SharedState.CadData(INTI, 4) - SharedState.CadData(INTI, 2)) / (SharedState.CadData(INTI, 3) - SharedState.CadData(INTI, 1))
                            If (slope1 >= slope2 - 0.1 And slope1 <= slope2 + 0.1) _
                            Or (slope1 <= slope2 - 0.1 And slope1 >= slope2 + 0.1) Then
                                ' Both ends of the new line must lie inside the old line's x span
                                ' and within slablk of the old line extended at slope2. Here the
                                ' span is narrowed by slablk, whereas modes 1 and 2 widen it.
                                If ((SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, lo) + slablk _
                                And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 4 - lo) - slablk) _
                                And (SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, lo) + slablk _
                                And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 4 - lo) - slablk)) _
                                AndAlso ((SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) - slablk _
                                And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) + slablk) _
                                And (SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) - slablk _
                                And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) + slablk)) Then
                                    GoTo L2
                                End If
                                ' Tests whether the old line lies inside the new one. Here columns
                                ' 1 and 3 of the new row are used directly as its low and high x,
                                ' with no lo swap. Each old point is projected from the new row's
                                ' first endpoint at slope2.
                                If ((SharedState.CadData(INTI, 1) >= SharedState.CadData(SharedState.LineCount, 1) + slablk _
                                And SharedState.CadData(INTI, 1) <= SharedState.CadData(SharedState.LineCount, 3) - slablk) _
                                And (SharedState.CadData(INTI, 3) >= SharedState.CadData(SharedState.LineCount, 1) + slablk _
                                And SharedState.CadData(INTI, 3) <= SharedState.CadData(SharedState.LineCount, 3) - slablk)) _
                                AndAlso ((SharedState.CadData(INTI, 2) >= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) - slablk _
                                And SharedState.CadData(INTI, 2) <= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) + slablk) _
                                And (SharedState.CadData(INTI, 4) >= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) - slablk _
                                And SharedState.CadData(INTI, 4) <= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) + slablk)) Then
                                    GoTo L2
                                End If
                                ' Only the new start needs to sit strictly inside the old span and
                                ' within slablk of the old line for the pair to go to L0. The next
                                ' test does the same for the new end.
                                If (SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, lo) + slablk _
                                And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 4 - lo) - slablk) _
                                AndAlso (SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) - slablk _
                                And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) + slablk) Then
                                    GoTo L0
                                End If
                                If (SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, lo) + slablk _
                                And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 4 - lo) - slablk) _
                                AndAlso (SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) - slablk _
                                And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, lo)) * slope2 + SharedState.CadData(INTI, lo + 1) + slablk) Then
                                    GoTo L0
                                End If
                            End If
                            ' Reached when the slopes differ or when no containment or one-end
                            ' test passed. The row is treated as not overlapping.
                            Continue For
                        ElseIf SharedState.CadData(SharedState.LineCount, 12) = 4 Then
                            Dim slope1 As Object = 0
                            Dim slope2 As Object = 0
                            ' newLo is the new row's column (1 or 3) holding its smaller x.
                            Dim newLo As Integer = If(SharedState.CadData(SharedState.LineCount, 1) < SharedState.CadData(SharedState.LineCount, 3), 1, 3)
                            ' This branch is used when the old row has column 1 below column 3.
                            ' Every other case goes to the Else branch, whose span tests for the
                            ' old row assume column 3 is below column 1; the new line's span is
                            ' taken in either order.
                            If SharedState.CadData(INTI, 1) < SharedState.CadData(INTI, 3) Then
                                ' This branch applies when the old row is stored left to right.
                                ' Its span tests use old column 1 as low and column 3 as high, and
                                ' they project from the old row's first endpoint.
                                slope1 = (SharedState.CadData(SharedState.LineCount, 4) - SharedState.CadData(SharedState.LineCount, 2)) / (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(SharedState.LineCount, 1))
                                slope2 = (SharedState.CadData(INTI, 4) - SharedState.CadData(INTI, 2)) / (SharedState.CadData(INTI, 3) - SharedState.CadData(INTI, 1))
                                If (slope1 >= slope2 - 0.1 And slope1 <= slope2 + 0.1) _
                                Or (slope1 <= slope2 - 0.1 And slope1 >= slope2 + 0.1) Then
                                    If ((SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 3) - slablk) _
                                    And (SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 1) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 3) - slablk)) _
                                    AndAlso ((SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) + slablk) _
                                    And (SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) + slablk)) Then
                                        GoTo L2
                                    End If
                                    ' Tests whether the old line lies inside the new one. The new
                                    ' row's span is taken through newLo, so either stored order
                                    ' works, but points are projected from the new row's column 1
                                    ' and 2 endpoint.
                                    If ((SharedState.CadData(INTI, 1) >= SharedState.CadData(SharedState.LineCount, newLo) + slablk _
                                    And SharedState.CadData(INTI, 1) <= SharedState.CadData(SharedState.LineCount, 4 - newLo) - slablk) _
                                    And (SharedState.CadData(INTI, 3) >= SharedState.CadData(SharedState.LineCount, newLo) + slablk _
                                    And SharedState.CadData(INTI, 3) <= SharedState.CadData(SharedState.LineCount, 4 - newLo) - slablk)) _
                                    AndAlso ((SharedState.CadData(INTI, 2) >= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) - slablk _
                                    And SharedState.CadData(INTI, 2) <= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) + slablk) _
                                    And (SharedState.CadData(INTI, 4) >= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) - slablk _
                                    And SharedState.CadData(INTI, 4) <= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 1)) * slope2 + SharedState.CadData(SharedState.LineCount, 2) + slablk)) Then
                                        GoTo L2
                                    End If
                                    If (SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 3) - slablk) _
                                    AndAlso (SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) + slablk) Then
                                        GoTo L0
                                    End If
                                    If (SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 1) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 3) - slablk) _
                                    AndAlso (SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 1)) * slope2 + SharedState.CadData(INTI, 2) + slablk) Then
                                        GoTo L0
                                    End If
                                End If
                            Else
                                slope1 = (SharedState.CadData(SharedState.LineCount, 2) - SharedState.CadData(SharedState.LineCount, 4)) / (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(SharedState.LineCount, 3))
                                slope2 = (SharedState.CadData(INTI, 2) - SharedState.CadData(INTI, 4)) / (SharedState.CadData(INTI, 1) - SharedState.CadData(INTI, 3))
                                If (slope1 >= slope2 - 0.1 And slope1 <= slope2 + 0.1) _
                                Or (slope1 <= slope2 - 0.1 And slope1 >= slope2 + 0.1) Then
                                    ' Here the old span runs from column 3 up to column 1.
                                    ' Projections start from the old row's column 3 and 4
                                    ' endpoint, which is the lower x end in this branch.
                                    If ((SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 3) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 1) - slablk) _
                                    And (SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 3) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 1) - slablk)) _
                                    AndAlso ((SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) + slablk) _
                                    And (SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) + slablk)) Then
                                        GoTo L2
                                    End If
                                    ' Tests whether the old line lies inside the new one. The new
                                    ' span comes from newLo, and each old point is projected from
                                    ' the new row's column 3 and 4 endpoint at slope2.
                                    If ((SharedState.CadData(INTI, 3) >= SharedState.CadData(SharedState.LineCount, newLo) + slablk _
                                    And SharedState.CadData(INTI, 3) <= SharedState.CadData(SharedState.LineCount, 4 - newLo) - slablk) _
                                    And (SharedState.CadData(INTI, 1) >= SharedState.CadData(SharedState.LineCount, newLo) + slablk _
                                    And SharedState.CadData(INTI, 1) <= SharedState.CadData(SharedState.LineCount, 4 - newLo) - slablk)) _
                                    AndAlso ((SharedState.CadData(INTI, 4) >= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 3)) * slope2 + SharedState.CadData(SharedState.LineCount, 4) - slablk _
                                    And SharedState.CadData(INTI, 4) <= (SharedState.CadData(INTI, 3) - SharedState.CadData(SharedState.LineCount, 3)) * slope2 + SharedState.CadData(SharedState.LineCount, 4) + slablk) _
                                    And (SharedState.CadData(INTI, 2) >= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 3)) * slope2 + SharedState.CadData(SharedState.LineCount, 4) - slablk _
                                    And SharedState.CadData(INTI, 2) <= (SharedState.CadData(INTI, 1) - SharedState.CadData(SharedState.LineCount, 3)) * slope2 + SharedState.CadData(SharedState.LineCount, 4) + slablk)) Then
                                        GoTo L2
                                    End If
                                    ' In this branch the new end (column 3) is tested before the
                                    ' new start (column 1). Either one lying strictly inside goes
                                    ' to L0.
                                    If (SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 3) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 1) - slablk) _
                                    AndAlso (SharedState.CadData(SharedState.LineCount, 4) >= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 4) <= (SharedState.CadData(SharedState.LineCount, 3) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) + slablk) Then
                                        GoTo L0
                                    End If
                                    If (SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 3) + slablk _
                                    And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 1) - slablk) _
                                    AndAlso (SharedState.CadData(SharedState.LineCount, 2) >= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) - slablk _
                                    And SharedState.CadData(SharedState.LineCount, 2) <= (SharedState.CadData(SharedState.LineCount, 1) - SharedState.CadData(INTI, 3)) * slope2 + SharedState.CadData(INTI, 4) + slablk) Then
                                        GoTo L0
                                    End If
                                End If
                            End If
                            ' No mode 4 test matched, so this row is not an overlap.
                            Continue For
                        Else
                            ' Reached when a mode 1 or mode 2 line fails its shared-coordinate
                            ' check, or when the mode is not 1 through 4. No overlap test is run
                            ' for that row.
                            Continue For
                        End If
' L0 is entered only after one end of the new line lies inside the old one. It separates an exact
' repeat from a genuine partial overlap.
L0:
                        ' All four coordinates match within slablk in the same endpoint order.
                        If SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 1) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 1) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 2) >= SharedState.CadData(INTI, 2) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 2) <= SharedState.CadData(INTI, 2) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 3) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 3) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 4) >= SharedState.CadData(INTI, 4) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 4) <= SharedState.CadData(INTI, 4) + slablk Then
                            GoTo L2
                        ElseIf SharedState.CadData(SharedState.LineCount, 1) >= SharedState.CadData(INTI, 3) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 1) <= SharedState.CadData(INTI, 3) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 2) >= SharedState.CadData(INTI, 4) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 2) <= SharedState.CadData(INTI, 4) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 3) >= SharedState.CadData(INTI, 1) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 3) <= SharedState.CadData(INTI, 1) + slablk _
                        And SharedState.CadData(SharedState.LineCount, 4) >= SharedState.CadData(INTI, 2) - slablk _
                        And SharedState.CadData(SharedState.LineCount, 4) <= SharedState.CadData(INTI, 2) + slablk Then
                            ' This is the case where the endpoints match with the order reversed,
                            ' so a line redrawn from the other end also counts as a duplicate.
                            GoTo L2
                        Else
                            ' Any other L0 case is a partial overlap, which the user decides on
                            ' instead of the new line being removed automatically.
                            GoTo L1
                        End If
                    End If
                End If
            Next
            ' No earlier row caused a jump, so the new line is kept and nothing is redrawn.
            Exit Sub
L1:
            ' The default button is No, so pressing Enter keeps the new line. Answering Yes skips
            ' the error box and goes straight to removal at L3.
            If MessageBox.Show(Messages.OverlapConfirmMessage(), Messages.ConfirmCaption(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            GoTo L3
L2:
            ' A duplicate gives no choice. After the error box, control falls through into L3 and
            ' the new row is removed.
            MessageBox.Show(Messages.DuplicateLineMessage(), Messages.ErrorCaption(), MessageBoxButtons.OK, MessageBoxIcon.Error)
L3:
            ' All columns 0 through 79 are zeroed so that the removed row leaves no stale values
            ' behind if the index is reused.
            For soeji = 0 To 79
                SharedState.CadData(SharedState.LineCount, soeji) = 0
            Next soeji
            ' Shrinks the active range so that the previous row becomes the last line again.
            SharedState.LineCount = SharedState.LineCount - 1
            ' Runs only after a removal. When the new line is kept, the method exits without
            ' calling it.
            Call GamenSaihyoji()
        End If
    End Sub
End Class
End Namespace
