' Checks whether a reference wall segment stored in SharedState.RenkabeDATAChk touches any stored
' CAD line, and records the answer in SharedState.KaikokabeKeisanChk. RunLineChecks walks the rows
' of SharedState.CadData from 1 to LineCount and filters them by kind codes and a minimum length.
' It then picks a geometric test by comparing the reference's direction code (index 6) with the
' row's code (column 12). Each test compares endpoints within the tolerance
' SharedState.SakuzuGosa. The first row that passes jumps to the Jump3 label, which sets the flag
' and ends the method. RenkabeDATAChk, CadData, SakuzuGosa and Miman900Chk must be filled before
' the call; the method reads them and writes only SumSyahen and the flag.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Endpoints come from RenkabeDATAChk(1) to (4), read through Val, and from CadData columns 1
    ''' to 4, in the order x1, y1, x2, y2. The slope formulas below treat them as the start and end
    ''' points of the two segments.
    ''' </summary>
    Private Sub RunLineChecks()
        '---------------------------------------------------
        '①開口壁チェック
        '---------------------------------------------------
        Dim TYouju_XmaxS As Object
        ' Slope of the current CAD row in the sloped branches, computed the same way as the
        ' reference slope.
        Dim TYouju_YmaxS As Object
        ' Row 0 holds the reference and row 1 holds the CAD line, each as (first x, second x, y at
        ' first end, y at second end) after the pair has been put in ascending order of x, or of y
        ' in the steep cases.
        Dim TYouju_Xmax(1, 3) As Object
        ' Cleared before the scan so that a call finding no touching line leaves it False; only
        ' the Jump3 label sets it True.
        SharedState.KaikokabeKeisanChk = False
        ' CadData rows are used 1-based here. A LineCount of 0 skips the loop, and the flag stays
        ' False.
        For CSCntS As Integer = 1 To SharedState.LineCount

            '耐力喚算長
            TYouju_Xmax(0, 0) = 0
            TYouju_Xmax(0, 1) = 0
            TYouju_Xmax(0, 2) = 0
            TYouju_Xmax(0, 3) = 0
            TYouju_Xmax(1, 0) = 0
            TYouju_Xmax(1, 1) = 0
            TYouju_Xmax(1, 2) = 0
            TYouju_Xmax(1, 3) = 0

            ' A row is compared only when its column 0 and the reference's index 0 are both 4, its
            ' column 20 is 0 and its column 8 equals reference index 5. The reference also needs a
            ' positive value at index 7. Any other row is passed over.
            If SharedState.RenkabeDATAChk(0) = 4 And SharedState.CadData(CSCntS, 0) = 4 _
              And Val(SharedState.RenkabeDATAChk(7)) > 0 And SharedState.CadData(CSCntS, 20) = 0 _
              And SharedState.RenkabeDATAChk(5) = SharedState.CadData(CSCntS, 8) Then

                'テンポラりΣ値の設定 
                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(CSCntS, 3) - SharedState.CadData(CSCntS, 1)) ^ 2 + _
                                   (SharedState.CadData(CSCntS, 4) - SharedState.CadData(CSCntS, 2)) ^ 2))

                ' SumSyahen is the row's length truncated by Fix; for example (0,0)-(600,800)
                ' gives Sqrt(360000+640000) = 1000. A row whose column 33 is 5 is skipped when
                ' shorter than 599 with Miman900Chk set, or shorter than 899 otherwise. A row 700
                ' long is therefore kept in the first mode and skipped in the second.
                If SharedState.Miman900Chk = True Then
                    '開口壁除外長さ指定があり指定値１のラインは除外
                    If SharedState.SumSyahen < 599 And Val(SharedState.CadData(CSCntS, 33)) = 5 Then

                        Continue For

                    End If
                Else
                    '開口壁除外長さ指定があり指定値１のラインは除外

                    If SharedState.SumSyahen < 899 And Val(SharedState.CadData(CSCntS, 33)) = 5 Then

                        Continue For

                    End If
                End If

                ' When both sides carry the same direction code, the tests below look for the two
                ' segments meeting end to end. Pairs with different codes go to the later
                ' branches.
                If SharedState.RenkabeDATAChk(6) = SharedState.CadData(CSCntS, 12) Then

                    '②同種類の(方向によって異なるデータを抽出する　X or Y の考え方が必要)線のラインをチェック
                    If SharedState.RenkabeDATAChk(6) = 1 And SharedState.RenkabeDATAChk(2) >= (SharedState.CadData(CSCntS, 2) - SharedState.SakuzuGosa) _
                        And SharedState.RenkabeDATAChk(2) <= (SharedState.CadData(CSCntS, 2) + SharedState.SakuzuGosa) Then
                        ' Code 1: the reference y (index 2) must lie within SakuzuGosa of the
                        ' row's start y (column 2). After that, any of the four pairings of
                        ' reference x (index 1 or 3) with row x (column 1 or 3) within tolerance
                        ' counts as a touch. For example, with a tolerance of 5, reference x 1000
                        ' and row x 1003 match.
                        If Val(SharedState.RenkabeDATAChk(1)) >= (SharedState.CadData(CSCntS, 1) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(1)) <= (SharedState.CadData(CSCntS, 1) + SharedState.SakuzuGosa) Then
                            ' A match leaves the loop at once, so later rows are never examined
                            ' and the first touching row decides the result.
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(3)) >= (SharedState.CadData(CSCntS, 1) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(3)) <= (SharedState.CadData(CSCntS, 1) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) >= (SharedState.CadData(CSCntS, 3) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(1)) <= (SharedState.CadData(CSCntS, 3) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(3)) >= (SharedState.CadData(CSCntS, 3) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(3)) <= (SharedState.CadData(CSCntS, 3) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        Else
                            'あたっとらん
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And SharedState.RenkabeDATAChk(1) >= (SharedState.CadData(CSCntS, 1) - SharedState.SakuzuGosa) _
                        And SharedState.RenkabeDATAChk(1) <= (SharedState.CadData(CSCntS, 1) + SharedState.SakuzuGosa) Then
                        ' Code 2 is code 1 with the axes swapped. The reference x (index 1) must
                        ' sit within tolerance of the row's start x (column 1). The y endpoints
                        ' (indexes 2 and 4 against columns 2 and 4) are then paired.
                        If Val(SharedState.RenkabeDATAChk(2)) >= (SharedState.CadData(CSCntS, 2) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(2)) <= (SharedState.CadData(CSCntS, 2) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(4)) >= (SharedState.CadData(CSCntS, 2) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(4)) <= (SharedState.CadData(CSCntS, 2) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(2)) >= (SharedState.CadData(CSCntS, 4) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(2)) <= (SharedState.CadData(CSCntS, 4) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        ElseIf Val(SharedState.RenkabeDATAChk(4)) >= (SharedState.CadData(CSCntS, 4) - SharedState.SakuzuGosa) _
                            And Val(SharedState.RenkabeDATAChk(4)) <= (SharedState.CadData(CSCntS, 4) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        Else
                            'あたっとらん
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then
                        ' Codes 3 and 4: both slopes are reset here. A segment whose x values are
                        ' equal takes neither branch below and is compared with slope 0.
                        TYouju_XmaxS = 0
                        TYouju_YmaxS = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            ' Both branches yield the same dy/dx, and choosing by x order keeps
                            ' the divisor nonzero. For example, from (1000,0) to (0,500) the
                            ' second branch gives (0-500)/(1000-0) = -0.5.
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If

                        ' The row's slope is found the same way from columns 1 to 4.
                        If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                            TYouju_YmaxS = (SharedState.CadData(CSCntS, 4) - SharedState.CadData(CSCntS, 2)) / (SharedState.CadData(CSCntS, 3) - SharedState.CadData(CSCntS, 1))
                        ElseIf SharedState.CadData(CSCntS, 1) > SharedState.CadData(CSCntS, 3) Then
                            TYouju_YmaxS = (SharedState.CadData(CSCntS, 2) - SharedState.CadData(CSCntS, 4)) / (SharedState.CadData(CSCntS, 1) - SharedState.CadData(CSCntS, 3))
                        End If

                        ' Parallel test: the slopes must agree within 0.001. Slopes 0.5 and 0.5008
                        ' pass, while 0.5 and 0.502 do not.
                        If TYouju_XmaxS >= (TYouju_YmaxS - 0.001) And TYouju_XmaxS <= (TYouju_YmaxS + 0.001) Then

                            ' Orders the reference by x, so (0,0) is its left end and (0,1) its
                            ' right end, with (0,2) and (0,3) the matching y values.
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If

                            ' Orders the row the same way into row 1 of the array.
                            If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                                TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                                TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                                TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                                TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                            Else
                                TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 3)
                                TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 1)
                                TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                                TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                            End If

                            ' A touch is found when the reference's left end lies within
                            ' SakuzuGosa of the row's right end in both x and y, meaning the row
                            ' continues to the left of the reference.
                            If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                            ' A touch is also found when the reference's right end meets the row's
                            ' left end. Overlapping or crossing segments whose ends do not meet
                            ' fail both tests.
                            If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                        End If
                    End If

                ElseIf SharedState.CadData(CSCntS, 12) <> 2 Then
                    'ここからは旧元
                    If SharedState.RenkabeDATAChk(6) = 1 And Math.Abs(SharedState.CadData(CSCntS, 2) - SharedState.CadData(CSCntS, 4)) _
                        / Math.Abs(SharedState.CadData(CSCntS, 1) - SharedState.CadData(CSCntS, 3)) <= 1.01 Then
                        ' Reached when the direction codes differ and the row is not code 2. For
                        ' reference code 1, the row qualifies when abs(dy)/abs(dx) is at most
                        ' 1.01, a rise of about 45 degrees or less. For example, a row from (0,0)
                        ' to (1000,1005) gives 1.005 and is tested. Both segments are then ordered
                        ' by x for the end-to-end check.
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If

                        If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                        Else
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                        End If

                        ' Reference left end against row right end, within tolerance on both axes.
                        If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        End If
                        ' Reference right end against row left end, within tolerance on both axes.
                        If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        End If

                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And Math.Abs(SharedState.CadData(CSCntS, 2) - SharedState.CadData(CSCntS, 4)) _
                            / Math.Abs(SharedState.CadData(CSCntS, 1) - SharedState.CadData(CSCntS, 3)) >= 0.99 Then
                        ' For reference code 2, the row qualifies when abs(dy)/abs(dx) is at least
                        ' 0.99, steeper than about 45 degrees. Both segments are ordered by y
                        ' instead of x: (0,2) and (1,2) hold the lower y, and (0,0) and (1,0) the
                        ' x at that lower end.
                        If Val(SharedState.RenkabeDATAChk(2)) < Val(SharedState.RenkabeDATAChk(4)) Then
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If

                        ' The row is ordered by y in the same way, so its upper end lands in (1,1)
                        ' and (1,3).
                        If SharedState.CadData(CSCntS, 2) < SharedState.CadData(CSCntS, 4) Then
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                        Else
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                        End If

                        ' The reference's lower end meets the row's upper end.
                        If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        End If
                        ' The reference's upper end meets the row's lower end.
                        If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                            And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                            GoTo Jump3
                        End If

                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Then

                        ' Reference code 3 against a row with another code. Both slopes are
                        ' computed as in the same-code case and stay 0 for a segment with equal x
                        ' values.
                        TYouju_XmaxS = 0
                        TYouju_YmaxS = 0


                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If

                        If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                            TYouju_YmaxS = (SharedState.CadData(CSCntS, 4) - SharedState.CadData(CSCntS, 2)) / (SharedState.CadData(CSCntS, 3) - SharedState.CadData(CSCntS, 1))
                        ElseIf SharedState.CadData(CSCntS, 1) > SharedState.CadData(CSCntS, 3) Then
                            TYouju_YmaxS = (SharedState.CadData(CSCntS, 2) - SharedState.CadData(CSCntS, 4)) / (SharedState.CadData(CSCntS, 1) - SharedState.CadData(CSCntS, 3))
                        End If

                        ' The direction angles given by Atan must differ by less than 0.79
                        ' radians, about 45 degrees. For example, slopes 1 and 0 give 0.785 and
                        ' pass, while slopes 1 and -0.1 give about 0.885 and fail.
                        If Math.Atan(TYouju_YmaxS) - Math.Atan(TYouju_XmaxS) < 0.79 And Math.Atan(TYouju_YmaxS) - Math.Atan(TYouju_XmaxS) > -0.79 Then

                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If

                            If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                                TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                                TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                                TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                                TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                            Else
                                TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 3)
                                TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 1)
                                TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                                TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                            End If

                            ' End-to-end test on x-ordered endpoints, the same as in the same-code
                            ' case.
                            If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If

                            If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 4 Then

                        ' Reference code 4 against a row with another code. The reference slope is
                        ' computed first.
                        TYouju_XmaxS = 0
                        TYouju_YmaxS = 0


                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If

                        ' Only a row coded 3 or 4 has its slope computed and is compared. Any
                        ' other row code leaves this branch without a test.
                        If SharedState.CadData(CSCntS, 12) = 3 Or SharedState.CadData(CSCntS, 12) = 4 Then
                            If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                                TYouju_YmaxS = (SharedState.CadData(CSCntS, 4) - SharedState.CadData(CSCntS, 2)) / (SharedState.CadData(CSCntS, 3) - SharedState.CadData(CSCntS, 1))
                            ElseIf SharedState.CadData(CSCntS, 1) > SharedState.CadData(CSCntS, 3) Then
                                TYouju_YmaxS = (SharedState.CadData(CSCntS, 2) - SharedState.CadData(CSCntS, 4)) / (SharedState.CadData(CSCntS, 1) - SharedState.CadData(CSCntS, 3))
                            End If

                            ' Uses the same 0.79 radian window as code 3. The difference is taken
                            ' in the other order, which does not change this symmetric test.
                            If Math.Atan(TYouju_XmaxS) - Math.Atan(TYouju_YmaxS) < 0.79 And Math.Atan(TYouju_XmaxS) - Math.Atan(TYouju_YmaxS) > -0.79 Then

                                If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                    TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                    TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                    TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                    TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                                Else
                                    TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                    TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                    TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                    TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                                End If

                                If SharedState.CadData(CSCntS, 1) < SharedState.CadData(CSCntS, 3) Then
                                    TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                                    TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                                    TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                                    TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                                Else
                                    TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 3)
                                    TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 1)
                                    TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                                    TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                                End If

                                ' The reference's left end meets the row's right end.
                                If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                                    GoTo Jump3
                                End If

                                ' The reference's right end meets the row's left end.
                                If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                                  And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                                    GoTo Jump3
                                End If
                            End If
                        End If

                    End If

                ElseIf SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then

                    ' Reached when the row is code 2 and the reference is code 3 or 4. Only the
                    ' reference's slope is computed here.
                    TYouju_XmaxS = 0
                    TYouju_YmaxS = 0


                    If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                        TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                    ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                        TYouju_XmaxS = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                    End If

                    ' Only a steep reference goes on: its angle must exceed 0.78 radians in either
                    ' direction. Slope 1 (0.785) qualifies, and slope 0.9 (about 0.733) does not.
                    If Math.Atan(TYouju_XmaxS) > 0.78 Or Math.Atan(TYouju_XmaxS) < -0.78 Then

                        ' The reference is ordered by x as elsewhere.
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            TYouju_Xmax(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            TYouju_Xmax(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            TYouju_Xmax(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            TYouju_Xmax(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If

                        ' The row is ordered by y: (1,2) receives the lower y and (1,3) the
                        ' higher. The x entries keep the stored order, column 1 then column 3, in
                        ' both branches.
                        If SharedState.CadData(CSCntS, 2) < SharedState.CadData(CSCntS, 4) Then
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 2)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 4)
                        Else
                            TYouju_Xmax(1, 0) = SharedState.CadData(CSCntS, 1)
                            TYouju_Xmax(1, 1) = SharedState.CadData(CSCntS, 3)
                            TYouju_Xmax(1, 2) = SharedState.CadData(CSCntS, 4)
                            TYouju_Xmax(1, 3) = SharedState.CadData(CSCntS, 2)
                        End If
                        ' The angle already exceeds 0.78 in size, so the 0.77 tests only pick its
                        ' sign. A rising reference has its left end lowest, so that left end is
                        ' matched to the row's upper entries (1,1) and (1,3), and its right end to
                        ' the lower entries.
                        If Math.Atan(TYouju_XmaxS) > 0.77 Then
                            If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If

                            If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                        ElseIf Math.Atan(TYouju_XmaxS) < -0.77 Then
                            ' A falling reference has its left end highest. That left end is
                            ' matched to the row's entries (1,0) and (1,2), which hold the lower
                            ' y.
                            If TYouju_Xmax(0, 0) >= (TYouju_Xmax(1, 0) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 0) <= (TYouju_Xmax(1, 0) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) >= (TYouju_Xmax(1, 2) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 2) <= (TYouju_Xmax(1, 2) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                            ' The falling reference's right end is matched to (1,1) and (1,3),
                            ' which hold the higher y.
                            If TYouju_Xmax(0, 1) >= (TYouju_Xmax(1, 1) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 1) <= (TYouju_Xmax(1, 1) + SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) >= (TYouju_Xmax(1, 3) - SharedState.SakuzuGosa) _
                              And TYouju_Xmax(0, 3) <= (TYouju_Xmax(1, 3) + SharedState.SakuzuGosa) Then
                                GoTo Jump3
                            End If
                        End If
                    End If
                End If

            End If

        Next

        ' The loop ended with no touching row, so the method leaves with the flag still False and
        ' skips the label.
        Exit Sub

' Every GoTo Jump3 lands here from inside the loop, abandoning any rows not yet examined.
Jump3:
        ' Records that a touching line was found, after which the method ends.
        SharedState.KaikokabeKeisanChk = True
    End Sub

End Class
End Namespace
