' Measures how far three groups of CAD lines (CadData column 8 = 1, 2 or 3) reach along one
' SinData row, then draws those reaches as outlined bands and labels the view. The row is the
' first one of type 2 numbered YTori when AxisDisplay is 1, or of type 1 numbered XTori when it is
' 2. A first pass takes line endpoints lying on the row and a second takes points where lines
' cross it; both widen the min/max pairs in SharedState.XWidth1-3 or YWidth1-3. The drawing pass
' prefers type 7 entities on the row and falls back to those pairs, with Kaidate deciding how many
' levels are drawn. It finishes by drawing a title and one label per crossing row through
' _drawGraphics, and leaves flags and counters in SharedState and form fields for other code.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything is drawn with _drawGraphics, which must already be set up when this runs. Only
    ''' SharedState fields, form fields and the drawing itself carry results out; the method returns
    ''' nothing.
    ''' </summary>
    Private Sub DrawWidthDimensions()
        Dim rect1 As Rectangle

        Dim S1, S2, C1, C2, SASS As Double
        Dim q As Integer
        Dim w As Integer
        Dim l_font As System.Drawing.Font
        Dim dx, dy As Double
        Dim mybrush As SolidBrush
        Dim linepen As System.Drawing.Pen
        Dim ct As String = ""
        Dim strFormat As System.Drawing.StringFormat
        Dim sz As SizeF

        Dim a, b, c, d, xk1, k, m, tm As Double
        Dim A1, B1 As Double
        Dim vx, vy As Object
        Dim b0 As Integer
        Dim J1, J2 As Integer

        Dim x1, y1, x2, y2 As Double
        Dim s0, t0 As String

        ' First-hit flag for group 3 in the first pass. It plays the role that SharedState.LLength
        ' and MMeasure play for groups 1 and 2, but it is local.
        Dim その他 As Integer

        x1 = 0 : y1 = 0 : x2 = 0 : y2 = 0
        a = 0 : b = 0 : c = 0 : d = 0
        t0 = ""

        ' eso and esp become True only when a type 7 entity is found for level 1 or level 2, so
        ' reading them afterwards shows which source each band came from.
        eso = False
        esp = False

        ' In the first pass LLength and MMeasure are first-hit flags for groups 1 and 2. LLength
        ' is reset again before drawing and then reused as a found flag for each level.
        SharedState.LLength = 0
        SharedState.MMeasure = 0

        その他 = 0
        ' Each pair is (min, max). Starting at 100000 and -100000 means the first real coordinate
        ' always replaces them. Any pair still holding these values after both passes is reset to
        ' 0.
        SharedState.XWidth1(0) = 100000
        SharedState.XWidth1(1) = -100000
        SharedState.XWidth2(0) = 100000
        SharedState.XWidth2(1) = -100000
        SharedState.XWidth3(0) = 100000
        SharedState.XWidth3(1) = -100000
        SharedState.YWidth1(0) = 100000
        SharedState.YWidth1(1) = -100000
        SharedState.YWidth2(0) = 100000
        SharedState.YWidth2(1) = -100000
        SharedState.YWidth3(0) = 100000
        SharedState.YWidth3(1) = -100000

        ' Only the first SinData row that matches is used, because each branch ends in Exit For.
        ' With AxisDisplay 1 the row's column 2 is the coordinate tested against line Y values and
        ' X values are collected. With AxisDisplay 2, column 1 is tested against X and Y values
        ' are collected.
        For q = 1 To SharedState.SinCount
            If SharedState.AxisDisplay = 1 And SharedState.SinData(q, 0) = 2 And SharedState.SinData(q, 9) = SharedState.YTori Then
                ' ct keeps this row's column 18 name for the title drawn later. If no row matches,
                ' it stays empty.
                ct = SharedState.SinData(q, 18)   '点列名
                For w = 1 To SharedState.LineCount '直線の数
                    ' t0 is cleared for each line so one line's column 5 text cannot carry over to
                    ' the next.
                    t0 = ""
                    ' t0 takes column 5's text only when that text parses to 0. Otherwise it stays
                    ' empty, and the test below passes whenever t0 differs from Messages.ifj().
                    If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And Val(SharedState.CadData(w, 5)) = 0 Then '直線2
                        t0 = SharedState.CadData(w, 5)
                    End If
                    ' Only CadData column 0 values 2 and 5 take part. Column 8 then picks which of
                    ' the three groups the line widens.
                    If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And t0 <> Messages.ifj() Then
                        If SharedState.CadData(w, 8) = 1 Then
                            ' An endpoint counts when its Y is within SakuzuGosa of the row,
                            ' inclusive. Example: row Y 500 and SakuzuGosa 5 accept start Y from
                            ' 495 to 505, and the start X is then added to group 1.
                            If SharedState.CadData(w, 2) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 2) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                ' The first hit sets both min and max, so a single endpoint gives
                                ' min = max. Later hits only widen the pair.
                                If SharedState.LLength = 0 Then
                                    SharedState.XWidth1(0) = SharedState.CadData(w, 1)
                                    SharedState.XWidth1(1) = SharedState.CadData(w, 1)
                                    SharedState.LLength = 1
                                Else
                                    If SharedState.XWidth1(0) > (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth1(0) = SharedState.CadData(w, 1)
                                    End If
                                    If SharedState.XWidth1(1) < (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth1(1) = SharedState.CadData(w, 1)
                                    End If
                                End If
                            End If
                            ' The end point is tested on its own, so a line with both ends on the
                            ' row adds both X values.
                            If SharedState.CadData(w, 4) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 4) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                If SharedState.LLength = 0 Then
                                    SharedState.XWidth1(0) = SharedState.CadData(w, 3)
                                    SharedState.XWidth1(1) = SharedState.CadData(w, 3)
                                    SharedState.LLength = 1
                                Else
                                    If SharedState.XWidth1(0) > (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth1(0) = SharedState.CadData(w, 3)
                                    End If
                                    If SharedState.XWidth1(1) < (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth1(1) = SharedState.CadData(w, 3)
                                    End If
                                End If
                            End If
                        ElseIf SharedState.CadData(w, 8) = 2 Then
                            ' Group 2 follows the same steps as group 1, with MMeasure as its
                            ' first-hit flag.
                            If SharedState.CadData(w, 2) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 2) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                If SharedState.MMeasure = 0 Then
                                    SharedState.XWidth2(0) = SharedState.CadData(w, 1)
                                    SharedState.XWidth2(1) = SharedState.CadData(w, 1)
                                    SharedState.MMeasure = 1
                                Else
                                    If SharedState.XWidth2(0) > (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth2(0) = SharedState.CadData(w, 1)
                                    End If
                                    If SharedState.XWidth2(1) < (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth2(1) = SharedState.CadData(w, 1)
                                    End If
                                End If
                            End If
                            If SharedState.CadData(w, 4) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 4) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                If SharedState.MMeasure = 0 Then
                                    SharedState.XWidth2(0) = SharedState.CadData(w, 3)
                                    SharedState.XWidth2(1) = SharedState.CadData(w, 3)
                                    SharedState.MMeasure = 1
                                Else
                                    If SharedState.XWidth2(0) > (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth2(0) = SharedState.CadData(w, 3)
                                    End If
                                    If SharedState.XWidth2(1) < (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth2(1) = SharedState.CadData(w, 3)
                                    End If
                                End If
                            End If

                        ElseIf SharedState.CadData(w, 8) = 3 Then
                            ' Group 3 follows the same steps, with the local その他 as its flag.
                            If SharedState.CadData(w, 2) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 2) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                If その他 = 0 Then
                                    SharedState.XWidth3(0) = SharedState.CadData(w, 1)
                                    SharedState.XWidth3(1) = SharedState.CadData(w, 1)
                                    その他 = 1
                                Else
                                    If SharedState.XWidth3(0) > (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth3(0) = SharedState.CadData(w, 1)
                                    End If
                                    If SharedState.XWidth3(1) < (SharedState.CadData(w, 1)) Then
                                        SharedState.XWidth3(1) = SharedState.CadData(w, 1)
                                    End If
                                End If
                            End If
                            If SharedState.CadData(w, 4) >= SharedState.SinData(q, 2) - SharedState.SakuzuGosa And SharedState.CadData(w, 4) <= SharedState.SinData(q, 2) + SharedState.SakuzuGosa Then
                                If その他 = 0 Then
                                    SharedState.XWidth3(0) = SharedState.CadData(w, 3)
                                    SharedState.XWidth3(1) = SharedState.CadData(w, 3)
                                    その他 = 1
                                Else
                                    If SharedState.XWidth3(0) > (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth3(0) = SharedState.CadData(w, 3)
                                    End If
                                    If SharedState.XWidth3(1) < (SharedState.CadData(w, 3)) Then
                                        SharedState.XWidth3(1) = SharedState.CadData(w, 3)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Stops after the first matching row, so later rows with the same number are not
                ' considered.
                Exit For
            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(q, 0) = 1 And SharedState.SinData(q, 9) = SharedState.XTori Then
                ct = SharedState.SinData(q, 18) '点列名
                For w = 1 To SharedState.LineCount '直線の数
                    t0 = ""
                    If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And Val(SharedState.CadData(w, 5)) = 0 Then '直線2
                        t0 = SharedState.CadData(w, 5)
                    End If
                    If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And t0 <> Messages.ifj() Then
                        If SharedState.CadData(w, 8) = 1 Then
                            ' Start point X within SakuzuGosa of the row's X, inclusive, adds the
                            ' start Y to group 1.
                            If SharedState.CadData(w, 1) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 1) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If SharedState.LLength = 0 Then
                                    SharedState.YWidth1(0) = SharedState.CadData(w, 2)
                                    SharedState.YWidth1(1) = SharedState.CadData(w, 2)
                                    SharedState.LLength = 1
                                Else
                                    If SharedState.YWidth1(0) > (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth1(0) = SharedState.CadData(w, 2)
                                    End If
                                    If SharedState.YWidth1(1) < (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth1(1) = SharedState.CadData(w, 2)
                                    End If
                                End If
                            End If
                            ' End point tested the same way, adding its Y.
                            If SharedState.CadData(w, 3) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 3) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If SharedState.LLength = 0 Then
                                    SharedState.YWidth1(0) = SharedState.CadData(w, 4)
                                    SharedState.YWidth1(1) = SharedState.CadData(w, 4)
                                    SharedState.LLength = 1
                                Else
                                    If SharedState.YWidth1(0) > (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth1(0) = SharedState.CadData(w, 4)
                                    End If
                                    If SharedState.YWidth1(1) < (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth1(1) = SharedState.CadData(w, 4)
                                    End If
                                End If
                            End If
                        ElseIf SharedState.CadData(w, 8) = 2 Then
                            If SharedState.CadData(w, 1) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 1) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If SharedState.MMeasure = 0 Then
                                    SharedState.YWidth2(0) = SharedState.CadData(w, 2)
                                    SharedState.YWidth2(1) = SharedState.CadData(w, 2)
                                    SharedState.MMeasure = 1
                                Else
                                    If SharedState.YWidth2(0) > (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth2(0) = SharedState.CadData(w, 2)
                                    End If
                                    If SharedState.YWidth2(1) < (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth2(1) = SharedState.CadData(w, 2)
                                    End If
                                End If
                            End If
                            If SharedState.CadData(w, 3) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 3) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If SharedState.MMeasure = 0 Then
                                    SharedState.YWidth2(0) = SharedState.CadData(w, 4)
                                    SharedState.YWidth2(1) = SharedState.CadData(w, 4)
                                    SharedState.MMeasure = 1
                                Else
                                    If SharedState.YWidth2(0) > (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth2(0) = SharedState.CadData(w, 4)
                                    End If
                                    If SharedState.YWidth2(1) < (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth2(1) = SharedState.CadData(w, 4)
                                    End If
                                End If
                            End If

                        ElseIf SharedState.CadData(w, 8) = 3 Then
                            If SharedState.CadData(w, 1) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 1) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If その他 = 0 Then
                                    SharedState.YWidth3(0) = SharedState.CadData(w, 2)
                                    SharedState.YWidth3(1) = SharedState.CadData(w, 2)
                                    その他 = 1
                                Else
                                    If SharedState.YWidth3(0) > (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth3(0) = SharedState.CadData(w, 2)
                                    End If
                                    If SharedState.YWidth3(1) < (SharedState.CadData(w, 2)) Then
                                        SharedState.YWidth3(1) = SharedState.CadData(w, 2)
                                    End If
                                End If
                            End If
                            If SharedState.CadData(w, 3) >= SharedState.SinData(q, 1) - SharedState.SakuzuGosa And SharedState.CadData(w, 3) <= SharedState.SinData(q, 1) + SharedState.SakuzuGosa Then
                                If その他 = 0 Then
                                    SharedState.YWidth3(0) = SharedState.CadData(w, 4)
                                    SharedState.YWidth3(1) = SharedState.CadData(w, 4)
                                    その他 = 1
                                Else
                                    If SharedState.YWidth3(0) > (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth3(0) = SharedState.CadData(w, 4)
                                    End If
                                    If SharedState.YWidth3(1) < (SharedState.CadData(w, 4)) Then
                                        SharedState.YWidth3(1) = SharedState.CadData(w, 4)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' Same early exit as the first branch.
                Exit For
            End If
        Next

        ' Threshold on the determinant below. Pairs of lines whose determinant is smaller than
        ' this are treated as parallel and skipped.
        tm = 0.000001
        ' Picks the same row as the first pass and reads its two endpoints (a, b) and (c, d).
        For q = 1 To SharedState.SinCount
            If SharedState.AxisDisplay = 1 And SharedState.SinData(q, 0) = 2 And SharedState.SinData(q, 9) = SharedState.YTori Then
                a = Val(SharedState.SinData(q, 1)) : b = Val(SharedState.SinData(q, 2)) : c = Val(SharedState.SinData(q, 3)) : d = Val(SharedState.SinData(q, 4))
                Exit For
            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(q, 0) = 1 And SharedState.SinData(q, 9) = SharedState.XTori Then
                a = Val(SharedState.SinData(q, 1)) : b = Val(SharedState.SinData(q, 2)) : c = Val(SharedState.SinData(q, 3)) : d = Val(SharedState.SinData(q, 4))
                Exit For
            End If
        Next
        ' If no row matched, a to d stay 0, so A1 and B1 are 0. The determinant is then 0 for
        ' every line and the crossing pass adds nothing.
        k = c - a : m = d - b

        ' Together these encode the row's line as A1·x + B1·y = -xk1. For example,
        ' (0,500)-(1000,500) gives A1 0, B1 1000 and xk1 -500000, i.e. y = 500.
        A1 = -m : B1 = k : xk1 = (a * d - c * b)
        For w = 1 To SharedState.LineCount
            t0 = ""
            If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And Val(SharedState.CadData(w, 5)) = 0 Then '直線2
                t0 = SharedState.CadData(w, 5)
            End If
            ' Uses the same line filter as the first pass, so both passes consider the same set of
            ' lines.
            If (SharedState.CadData(w, 0) = 2 Or SharedState.CadData(w, 0) = 5) And t0 <> Messages.ifj() Then
                x1 = SharedState.CadData(w, 1) 'スタート点X座標
                y1 = SharedState.CadData(w, 2) 'スタート点Y座標
                x2 = SharedState.CadData(w, 3) 'エンド点X座標
                y2 = SharedState.CadData(w, 4) 'エンド点Y座標
                ' C1, S1, S2 and C2 encode this line as S2·x + C2·y = -SASS, the same form as the
                ' row's equation, so the two can be solved together.
                C1 = x2 - x1 'x2 - x1の計算
                S1 = y2 - y1 'y2 - y1の計算
                S2 = -S1 'y1 - y2の計算
                C2 = C1
                SASS = x1 * y2 - x2 * y1
                ' Determinant of the two equations. Example: the row above and a line
                ' (200,0)-(200,1000) give S2 -1000, C2 0, SASS 200000 and dx = 0·0 - (-1000)·1000
                ' = 1000000.
                dx = A1 * C2 - S2 * B1      '分母計算
                ' Parallel or coincident lines have no single crossing point and would divide by
                ' near zero, so they are skipped.
                If Math.Abs(dx) < tm Then Continue For
                ' Cramer's rule for the crossing point. Continuing the example, vx = (1000·200000
                ' - 0)/1000000 = 200 and vy = (-1000·-500000 - 0)/1000000 = 500. Fix(x·10)/10
                ' truncates toward zero to one decimal, so 123.47 becomes 123.4 and -123.47
                ' becomes -123.4.
                vx = Fix((B1 * SASS - C2 * xk1) / dx * 10) / 10 'Ｘ座標計算
                vy = Fix((S2 * xk1 - A1 * SASS) / dx * 10) / 10 'Ｙ座標計算

                ' The crossing must lie strictly between the line's X ends. A crossing exactly at
                ' an endpoint is left to the first pass, which matches endpoints within tolerance.
                ' A vertical line (x1 = x2) skips this test.
                If SharedState.CadData(w, 1) < SharedState.CadData(w, 3) Then 'x1<x2の場合
                    If vx <= SharedState.CadData(w, 1) Or SharedState.CadData(w, 3) <= vx Then Continue For
                ElseIf SharedState.CadData(w, 1) > SharedState.CadData(w, 3) Then 'x1>x2の場合
                    If vx <= SharedState.CadData(w, 3) Or SharedState.CadData(w, 1) <= vx Then Continue For
                End If
                ' Same strict test on Y. A horizontal line skips it. In the example, 0 < 500 <
                ' 1000, so vx 200 goes on to widen the group.
                If SharedState.CadData(w, 2) < SharedState.CadData(w, 4) Then 'y1<y2の場合
                    If vy <= SharedState.CadData(w, 2) Or SharedState.CadData(w, 4) <= vy Then Continue For
                ElseIf SharedState.CadData(w, 2) > SharedState.CadData(w, 4) Then 'y1>y2の場合
                    If vy <= SharedState.CadData(w, 4) Or SharedState.CadData(w, 2) <= vy Then Continue For
                End If

                ' No first-hit flag is needed here, because the sentinels or earlier hits are
                ' always replaced by a smaller or larger value. AxisDisplay 1 uses vx and
                ' AxisDisplay 2 uses vy.
                If SharedState.AxisDisplay = 1 Then '第一軸
                    If SharedState.CadData(w, 8) = 1 Then
                        If SharedState.XWidth1(0) > vx Then
                            SharedState.XWidth1(0) = vx
                        End If
                        If SharedState.XWidth1(1) < vx Then
                            SharedState.XWidth1(1) = vx
                        End If
                    ElseIf SharedState.CadData(w, 8) = 2 Then
                        If SharedState.XWidth2(0) > vx Then
                            SharedState.XWidth2(0) = vx
                        End If
                        If SharedState.XWidth2(1) < vx Then
                            SharedState.XWidth2(1) = vx
                        End If
                    ElseIf SharedState.CadData(w, 8) = 3 Then
                        If SharedState.XWidth3(0) > vx Then
                            SharedState.XWidth3(0) = vx
                        End If
                        If SharedState.XWidth3(1) < vx Then
                            SharedState.XWidth3(1) = vx
                        End If
                    End If
                ElseIf SharedState.AxisDisplay = 2 Then '第二軸
                    If SharedState.CadData(w, 8) = 1 Then
                        If SharedState.YWidth1(0) > vy Then
                            SharedState.YWidth1(0) = vy
                        End If
                        If SharedState.YWidth1(1) < vy Then
                            SharedState.YWidth1(1) = vy
                        End If
                    ElseIf SharedState.CadData(w, 8) = 2 Then
                        If SharedState.YWidth2(0) > vy Then
                            SharedState.YWidth2(0) = vy
                        End If
                        If SharedState.YWidth2(1) < vy Then
                            SharedState.YWidth2(1) = vy
                        End If
                    ElseIf SharedState.CadData(w, 8) = 3 Then
                        If SharedState.YWidth3(0) > vy Then
                            SharedState.YWidth3(0) = vy
                        End If
                        If SharedState.YWidth3(1) < vy Then
                            SharedState.YWidth3(1) = vy
                        End If
                    End If
                End If
            End If
        Next

        ' A group with no hit in either pass ends as (0, 0). Because min then equals max, the
        ' fallback band for that group is not drawn.
        If SharedState.XWidth1(0) = 100000 Then
            SharedState.XWidth1(0) = 0
        End If
        If SharedState.XWidth1(1) = -100000 Then
            SharedState.XWidth1(1) = 0
        End If
        If SharedState.XWidth2(0) = 100000 Then
            SharedState.XWidth2(0) = 0
        End If
        If SharedState.XWidth2(1) = -100000 Then
            SharedState.XWidth2(1) = 0
        End If
        If SharedState.XWidth3(0) = 100000 Then
            SharedState.XWidth3(0) = 0
        End If
        If SharedState.XWidth3(1) = -100000 Then
            SharedState.XWidth3(1) = 0
        End If
        If SharedState.YWidth1(0) = 100000 Then
            SharedState.YWidth1(0) = 0
        End If
        If SharedState.YWidth1(1) = -100000 Then
            SharedState.YWidth1(1) = 0
        End If
        If SharedState.YWidth2(0) = 100000 Then
            SharedState.YWidth2(0) = 0
        End If
        If SharedState.YWidth2(1) = -100000 Then
            SharedState.YWidth2(1) = 0
        End If
        If SharedState.YWidth3(0) = 100000 Then
            SharedState.YWidth3(0) = 0
        End If
        If SharedState.YWidth3(1) = -100000 Then
            SharedState.YWidth3(1) = 0
        End If

        ' One pen, disposed at ThirdLevelDone, draws every band at every level.
        linepen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
        ' LLength now means a type 7 entity was found for the current level. esu counts the
        ' entries stored for level 1.
        SharedState.LLength = 0
        esu = 0
        If SharedState.AxisDisplay = 1 Then
            For q = 1 To SharedState.SinCount
                ' Here Val is applied to the SinData fields before comparing. The first two passes
                ' compared them without Val.
                If Val(SharedState.SinData(q, 0)) = 2 And Val(SharedState.SinData(q, 9)) = SharedState.YTori Then
                    For w = 1 To SharedState.LineCount
                        ' Level 1 takes type 7 entities in group 1 whose Y ends both lie within
                        ' SakuzuGosa of the row.
                        If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 1 And (Val(SharedState.CadData(w, 2)) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa) And Val(SharedState.CadData(w, 2)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa)) And Val(SharedState.CadData(w, 4) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa) And Val(SharedState.CadData(w, 4)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa)) Then
                            ' Each rectangle is padded 50 units past both ends. Example: ends at
                            ' 1000 and 2800, stored in either order, give X = 950 and a width of
                            ' 1900. Floor 1 is drawn twice: height 100 at Y 400 and height 300 at
                            ' Y 3000.
                            rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50) : rect1.Y = 400 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) + 50) - (Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50)) : rect1.Height = 100
                            _drawGraphics.DrawRectangle(linepen, rect1)
                            rect1.Y = 3000 : rect1.Height = 300
                            _drawGraphics.DrawRectangle(linepen, rect1)

                            ' The check comes before the increment, so esu can reach 11.
                            ' _levelValues and _levelWeights get indices 1 to 11, and further
                            ' matches are drawn but not stored.
                            If esu <= 10 Then
                                esu = esu + 1
                                ' Stores the entity's start X and end X in stored order.
                                _levelValues(esu) = Val(SharedState.CadData(w, 1))
                                _levelWeights(esu) = Val(SharedState.CadData(w, 3))
                            End If
                            ' Tells other code that level 1 came from type 7 entities rather than
                            ' from the computed extent.
                            eso = True
                            SharedState.LLength = 1
                        End If
                    Next
                    ' The check runs only after all CAD entities have been scanned for this row,
                    ' so every matching entity is drawn. Jumping past the fallback keeps the
                    ' computed extent from being drawn as well. If nothing matched, the next rows
                    ' are still scanned.
                    If SharedState.LLength = 1 Then GoTo FirstLevelDone
                End If
            Next

            ' Fallback when no type 7 entity was found. It draws the extent from both passes at
            ' the same two heights, with the same 50-unit padding.
            If SharedState.XWidth1(0) <> SharedState.XWidth1(1) Then '寸法計算の結果０でなければ
                ' Example: XWidth1 (-300, 1200) gives X -350 and width Abs(1250 - (-350)) = 1600.
                ' Abs keeps the width positive.
                rect1.X = Fix(SharedState.XWidth1(0) - 50) : rect1.Y = 400 : rect1.Width = Fix(Math.Abs((SharedState.XWidth1(1) + 50) - (SharedState.XWidth1(0) - 50))) : rect1.Height = 100
                _drawGraphics.DrawRectangle(linepen, rect1)
                rect1.Y = 3000 : rect1.Height = 300
                _drawGraphics.DrawRectangle(linepen, rect1)
            End If
        ElseIf SharedState.AxisDisplay = 2 Then
            ' Mirror for AxisDisplay 2. A type 1 row numbered XTori is tested against X ends
            ' (columns 1 and 3), and the Y ends give the band's position along the drawing's X.
            For q = 1 To SharedState.SinCount
                If Val(SharedState.SinData(q, 0)) = 1 And Val(SharedState.SinData(q, 9)) = SharedState.XTori Then
                    For w = 1 To SharedState.LineCount
                        If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 1 And ((Val(SharedState.CadData(w, 1)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 1)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) And ((Val(SharedState.CadData(w, 3)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 3)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) Then

                            ' Y ends in either order become a padded band, as in the first branch.
                            rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50) : rect1.Y = 400 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) + 50) - (Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50)) : rect1.Height = 100
                            _drawGraphics.DrawRectangle(linepen, rect1)
                            rect1.Y = 3000 : rect1.Height = 300
                            _drawGraphics.DrawRectangle(linepen, rect1)

                            If esu <= 10 Then
                                esu = esu + 1
                                ' Stores the start Y and end Y for level 1.
                                _levelValues(esu) = Val(SharedState.CadData(w, 2))
                                _levelWeights(esu) = Val(SharedState.CadData(w, 4))
                            End If
                            eso = True
                            SharedState.LLength = 1

                        End If
                    Next
                    If SharedState.LLength = 1 Then GoTo FirstLevelDone
                End If
            Next
            ' Fallback from YWidth1 when no type 7 entity was found.
            If SharedState.YWidth1(0) <> SharedState.YWidth1(1) Then
                rect1.X = Fix(SharedState.YWidth1(0) - 50) : rect1.Y = 400 : rect1.Width = Fix(Math.Abs((SharedState.YWidth1(1) + 50) - (SharedState.YWidth1(0) - 50))) : rect1.Height = 100
                _drawGraphics.DrawRectangle(linepen, rect1)
                rect1.Y = 3000 : rect1.Height = 300
                _drawGraphics.DrawRectangle(linepen, rect1)
            End If
        End If
FirstLevelDone:

        ' Reset so these flags are 1 only when level 2 finds a type 7 entity in this call.
        SharedState.HariXWidth2 = 0 : SharedState.HariYWidth2 = 0
        SharedState.LLength = 0
        esv = 0
        ' Kaidate 0 draws level 1 only, Kaidate 1 draws levels 1 and 2, and any other value draws
        ' all three.
        If SharedState.Kaidate = 0 Then
        Else
            If SharedState.AxisDisplay = 1 Then
                For q = 1 To SharedState.SinCount
                    If Val(SharedState.SinData(q, 0)) = 2 And Val(SharedState.SinData(q, 9)) = SharedState.YTori Then
                        For w = 1 To SharedState.LineCount
                            ' Level 2 is the same search for group 2 entities. It draws a single
                            ' band at Y 6000, height 300.
                            If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 2 And ((Val(SharedState.CadData(w, 2)) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 2)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa))) And ((Val(SharedState.CadData(w, 4)) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 4)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa))) Then
                                rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50) : rect1.Y = 6000 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) + 50) - (Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50)) : rect1.Height = 300
                                _drawGraphics.DrawRectangle(linepen, rect1)
                                ' Same 11-entry limit as level 1, stored in _levelScales and
                                ' _levelOffsets.
                                If esv <= 10 Then
                                    esv = esv + 1
                                    _levelScales(esv) = Val(SharedState.CadData(w, 1))
                                    _levelOffsets(esv) = Val(SharedState.CadData(w, 3))
                                End If
                                esp = True
                                ' Set only on the AxisDisplay 1 path. HariYWidth2 is its
                                ' counterpart for AxisDisplay 2.
                                SharedState.HariXWidth2 = 1
                                SharedState.LLength = 1
                            End If
                        Next
                        ' As in level 1, skipping the group 2 fallback once any entity was found
                        ' on this row.
                        If SharedState.LLength = 1 Then GoTo SecondLevelDone
                    End If
                Next
                ' Fallback band from XWidth2.
                If SharedState.XWidth2(0) <> SharedState.XWidth2(1) Then
                    rect1.X = Fix(SharedState.XWidth2(0) - 50) : rect1.Y = 6000 : rect1.Width = Fix(Math.Abs((SharedState.XWidth2(1) + 50) - (SharedState.XWidth2(0) - 50))) : rect1.Height = 300
                    _drawGraphics.DrawRectangle(linepen, rect1)
                End If
            ElseIf SharedState.AxisDisplay = 2 Then
                ' Mirror for AxisDisplay 2 at the same height.
                For q = 1 To SharedState.SinCount
                    If Val(SharedState.SinData(q, 0)) = 1 And Val(SharedState.SinData(q, 9)) = SharedState.XTori Then
                        For w = 1 To SharedState.LineCount
                            If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 2 And ((Val(SharedState.CadData(w, 1)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 1)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) And ((Val(SharedState.CadData(w, 3)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 3)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) Then
                                rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50) : rect1.Y = 6000 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) + 50) - (Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50)) : rect1.Height = 300
                                _drawGraphics.DrawRectangle(linepen, rect1)
                                If esv <= 10 Then
                                    esv = esv + 1
                                    _levelScales(esv) = Val(SharedState.CadData(w, 2))
                                    _levelOffsets(esv) = Val(SharedState.CadData(w, 4))
                                End If
                                esp = True
                                SharedState.HariYWidth2 = 1
                                SharedState.LLength = 1
                            End If
                        Next
                        If SharedState.LLength = 1 Then GoTo SecondLevelDone
                    End If
                Next
                ' Fallback band from YWidth2.
                If SharedState.YWidth2(0) <> SharedState.YWidth2(1) Then '寸法計算の結果０でなければ
                    rect1.X = Fix(SharedState.YWidth2(0) - 50) : rect1.Y = 6000 : rect1.Width = Fix(Math.Abs((SharedState.YWidth2(1) + 50) - (SharedState.YWidth2(0) - 50))) : rect1.Height = 300
                    _drawGraphics.DrawRectangle(linepen, rect1)
                End If
            End If
' The label sits inside the Kaidate branch, so level 3 is reached only when Kaidate is not 0.
SecondLevelDone:

            ' Reset so level 3 starts with no found flag.
            SharedState.LLength = 0
            ' Kaidate 1 stops after level 2.
            If SharedState.Kaidate = 1 Then
            Else
                If SharedState.AxisDisplay = 1 Then
                    For q = 1 To SharedState.SinCount
                        If Val(SharedState.SinData(q, 0)) = 2 And Val(SharedState.SinData(q, 9)) = SharedState.YTori Then
                            For w = 1 To SharedState.LineCount
                                ' Level 3 for group 3 at Y 9000. Unlike levels 1 and 2, it stores
                                ' no values and sets no flag other than LLength.
                                If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 3 And ((Val(SharedState.CadData(w, 2)) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 2)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa))) And ((Val(SharedState.CadData(w, 4)) >= (Val(SharedState.SinData(q, 2)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 4)) <= (Val(SharedState.SinData(q, 2)) + SharedState.SakuzuGosa))) Then
                                    rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50) : rect1.Y = 9000 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) + 50) - (Math.Min(Val(SharedState.CadData(w, 1)), Val(SharedState.CadData(w, 3))) - 50)) : rect1.Height = 300
                                    _drawGraphics.DrawRectangle(linepen, rect1)
                                    SharedState.LLength = 1
                                End If
                            Next
                            ' Skips the group 3 fallback once any entity was found on this row.
                            If SharedState.LLength = 1 Then GoTo ThirdLevelDone
                        End If
                    Next
                    ' Fallback band from XWidth3.
                    If SharedState.XWidth3(0) <> SharedState.XWidth3(1) Then
                        rect1.X = Fix(SharedState.XWidth3(0) - 50) : rect1.Y = 9000 : rect1.Width = Fix(Math.Abs((SharedState.XWidth3(1) + 50) - (SharedState.XWidth3(0) - 50))) : rect1.Height = 300
                        _drawGraphics.DrawRectangle(linepen, rect1)
                    End If
                ElseIf SharedState.AxisDisplay = 2 Then
                    ' Mirror for AxisDisplay 2.
                    For q = 1 To SharedState.SinCount
                        If Val(SharedState.SinData(q, 0)) = 1 And Val(SharedState.SinData(q, 9)) = SharedState.XTori Then
                            For w = 1 To SharedState.LineCount
                                If (Val(SharedState.CadData(w, 0)) = 7) And Val(SharedState.CadData(w, 8)) = 3 And ((Val(SharedState.CadData(w, 1)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 1)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) And ((Val(SharedState.CadData(w, 3)) >= (Val(SharedState.SinData(q, 1)) - SharedState.SakuzuGosa)) And (Val(SharedState.CadData(w, 3)) <= (Val(SharedState.SinData(q, 1)) + SharedState.SakuzuGosa))) Then
                                    rect1.X = Fix(Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50) : rect1.Y = 9000 : rect1.Width = Fix((Math.Max(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) + 50) - (Math.Min(Val(SharedState.CadData(w, 2)), Val(SharedState.CadData(w, 4))) - 50)) : rect1.Height = 300
                                    _drawGraphics.DrawRectangle(linepen, rect1)
                                    SharedState.LLength = 1
                                End If
                            Next
                            If SharedState.LLength = 1 Then GoTo ThirdLevelDone
                        End If
                    Next
                    ' Fallback band from YWidth3.
                    If SharedState.YWidth3(0) <> SharedState.YWidth3(1) Then
                        rect1.X = Fix(SharedState.YWidth3(0) - 50) : rect1.Y = 9000 : rect1.Width = Fix(Math.Abs((SharedState.YWidth3(1) + 50) - (SharedState.YWidth3(0) - 50))) : rect1.Height = 300
                        _drawGraphics.DrawRectangle(linepen, rect1)
                    End If
                End If
            End If
        End If
' Every GoTo and every Kaidate path lands here, so the pen is always disposed before the text is
' drawn.
ThirdLevelDone:
        linepen.Dispose()


        s0 = ""
        ' b0 is an Integer, so 12/scaleFactor is rounded to nearest with ties to even. Example:
        ' scaleFactor 0.8 gives 15, and 5 gives 2.4, which becomes 2.
        b0 = 12 / SharedState.scaleFactor
        ' Title font: the family name from Messages.hqg(), bold.
        l_font = New System.Drawing.Font(Messages.hqg(), b0, FontStyle.Bold)
        strFormat = New System.Drawing.StringFormat
        mybrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0)))
        ' Width of sub_bord expressed in drawing units. Example: 800 pixels at scaleFactor 0.5
        ' gives 1600.
        _canvasWidth = Int(sub_bord.Width / SharedState.scaleFactor)
        ' Left and right visible edges, shifted by GentenX as a fraction of the width. Example:
        ' width 1600 and GentenX 0.1 give J1 = Int(-800 - 160) = -960 and J2 = Int(800 - 160) =
        ' 640.
        J1 = Int((-_canvasWidth) / 2 - _canvasWidth * SharedState.GentenX)
        J2 = Int((_canvasWidth) / 2 - _canvasWidth * SharedState.GentenX)
        If SharedState.AxisDisplay = 1 Then
            ' The title source is chosen in order: the 任意軸名 menu item uses the row name in ct, the
            ' デフォルト item uses the numbered default, and otherwise YAxisLabel decides.
            ' Messages.ksn() is appended in every case.
            If 任意軸名ToolStripMenuItem.Checked Then
                ' A name equal to Messages.П() is left out, so the title is only the suffix.
                If ct = Messages.П() Then
                    s0 = Messages.ksn()
                Else
                    s0 = ct + Messages.ksn()
                End If
            ElseIf デフォルトToolStripMenuItem.Checked Then
                s0 = Messages.isu() & SharedState.YTori & Messages.ksn()
            Else
                ' YAxisLabel 0 matches the default form and 3 drops the Messages.isu() prefix. Any
                ' other value goes through SharedState.JikumeiHenko.
                If SharedState.YAxisLabel = 0 Then
                    s0 = Messages.isu() & SharedState.YTori & Messages.ksn()
                ElseIf SharedState.YAxisLabel = 3 Then
                    s0 = SharedState.YTori & Messages.ksn()
                Else
                    ' AxisDirection and AxisNameNumber are set before the call and JikuNameHen is
                    ' read after it. Direction 2 goes with YTori, as for the crossing-row labels
                    ' of AxisDisplay 2.
                    SharedState.AxisDirection = 2
                    SharedState.AxisNameNumber = SharedState.YTori
                    SharedState.JikumeiHenko()
                    s0 = SharedState.JikuNameHen
                    s0 = s0 + Messages.ksn()
                End If
            End If
        ElseIf SharedState.AxisDisplay = 2 Then
            ' Same title rules for AxisDisplay 2, using XTori, XAxisLabel, Messages.ist() and
            ' direction 1.
            If 任意軸名ToolStripMenuItem.Checked Then
                If ct = Messages.П() Then
                    s0 = Messages.ksn()
                Else
                    s0 = ct + Messages.ksn()
                End If
            ElseIf デフォルトToolStripMenuItem.Checked Then
                s0 = Messages.ist() & SharedState.XTori & Messages.ksn()
            Else
                If SharedState.XAxisLabel = 0 Then
                    s0 = Messages.ist() & SharedState.XTori & Messages.ksn()
                ElseIf SharedState.XAxisLabel = 3 Then
                    s0 = SharedState.XTori & Messages.ksn()
                Else
                    SharedState.AxisDirection = 1
                    SharedState.AxisNameNumber = SharedState.XTori
                    SharedState.JikumeiHenko()
                    s0 = SharedState.JikuNameHen
                    s0 = s0 + Messages.ksn()
                End If
            End If
        End If
        ' Flips Y for the text, then flips back after DrawString. The two calls must stay paired,
        ' or every later drawing on _drawGraphics stays mirrored.
        _drawGraphics.ScaleTransform(1, -1)
        sz = _drawGraphics.MeasureString(s0, l_font, 5000, strFormat)
        ' The title starts 30/scaleFactor units in from the left edge J1. Example: with J1 -960
        ' and scaleFactor 0.5, dx is -900. dy is in the flipped space.
        dx = J1 + Int(30 / SharedState.scaleFactor)
        dy = Int(3 / SharedState.scaleFactor)
        _drawGraphics.DrawString(s0, l_font, mybrush, dx, dy)
        _drawGraphics.ScaleTransform(1, -1)
        ' Labels use Int, which truncates, unlike the title size. Example: scaleFactor 0.8 gives
        ' Int(12.5) = 12.
        b0 = Int(10 / SharedState.scaleFactor)
        ' The title font is disposed before the variable is pointed at the smaller label font.
        l_font.Dispose()
        l_font = New System.Drawing.Font(Messages.hqg(), b0, FontStyle.Bold)


        ' With AxisDisplay 1 the labels go on type 1 rows, the ones the type 2 row crosses. Each
        ' label is placed at that row's column 1 coordinate.
        If SharedState.AxisDisplay = 1 Then
            For w = 1 To SharedState.SinCount
                If Val(SharedState.SinData(w, 0)) = 1 Then
                    ' Same naming rules as the title, but with no suffix. Under 任意軸名, a row named
                    ' Messages.П() gets an empty label.
                    If 任意軸名ToolStripMenuItem.Checked Then
                        If SharedState.SinData(w, 18) = Messages.П() Then
                            s0 = ""
                        Else
                            s0 = SharedState.SinData(w, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked Then
                        s0 = Messages.ist() & SharedState.SinData(w, 9)
                    Else
                        If SharedState.XAxisLabel = 0 Then
                            s0 = Messages.ist() & SharedState.SinData(w, 9)
                        ElseIf SharedState.XAxisLabel = 3 Then
                            s0 = SharedState.SinData(w, 9)
                        Else
                            ' Direction 1 goes with the XTori numbering used for type 1 rows.
                            SharedState.AxisDirection = 1
                            SharedState.AxisNameNumber = SharedState.SinData(w, 9)
                            SharedState.JikumeiHenko()
                            s0 = SharedState.JikuNameHen
                        End If
                    End If
                    ' A column 7 value of 9 selects green and 2 selects red. Any other value
                    ' draws the label black.
                    mybrush.Color = System.Drawing.Color.Black
                    If Val(SharedState.SinData(w, 7)) = 9 Then
                        mybrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0))
                    End If
                    If Val(SharedState.SinData(w, 7)) = 2 Then
                        mybrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                    End If
                    ' The flip is applied and undone around each label, so the count of the two
                    ' calls stays balanced inside the loop.
                    _drawGraphics.ScaleTransform(1, -1)
                    sz = _drawGraphics.MeasureString(s0, l_font, 5000, strFormat)
                    ' The label is centred 30 units past the row's position. Example: position
                    ' 2000 and a measured width of 180 give dx = 2030 - 90 = 1940.
                    dx = Math.Round((Val(SharedState.SinData(w, 1)) + 30) - sz.Width / 2, 0)
                    dy = Int(3 / SharedState.scaleFactor)
                    _drawGraphics.DrawString(s0, l_font, mybrush, dx, dy)
                    _drawGraphics.ScaleTransform(1, -1)
                End If
            Next
        ElseIf SharedState.AxisDisplay = 2 Then
            ' With AxisDisplay 2 the labels go on type 2 rows, placed at their column 2
            ' coordinate.
            For w = 1 To SharedState.SinCount
                If Val(SharedState.SinData(w, 0)) = 2 Then
                    ' Under 任意軸名, a row named Messages.П() gets an empty label, as in the first
                    ' branch.
                    If 任意軸名ToolStripMenuItem.Checked Then
                        If SharedState.SinData(w, 18) = Messages.П() Then
                            s0 = ""
                        Else
                            s0 = SharedState.SinData(w, 18)
                        End If
                    ElseIf デフォルトToolStripMenuItem.Checked Then
                        s0 = Messages.isu() & SharedState.SinData(w, 9)
                    Else
                        If SharedState.YAxisLabel = 0 Then
                            s0 = Messages.isu() & SharedState.SinData(w, 9)
                        ElseIf SharedState.YAxisLabel = 3 Then
                            s0 = SharedState.SinData(w, 9)
                        Else
                            ' Direction 2 goes with the YTori numbering used for type 2 rows.
                            SharedState.AxisDirection = 2
                            SharedState.AxisNameNumber = SharedState.SinData(w, 9)
                            SharedState.JikumeiHenko()
                            s0 = SharedState.JikuNameHen
                        End If
                    End If
                    ' Same colour choice by column 7 as in the branch above.
                    mybrush.Color = System.Drawing.Color.Black
                    If Val(SharedState.SinData(w, 7)) = 9 Then
                        mybrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0))
                    End If
                    If Val(SharedState.SinData(w, 7)) = 2 Then
                        mybrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                    End If
                    _drawGraphics.ScaleTransform(1, -1)
                    sz = _drawGraphics.MeasureString(s0, l_font, 5000, strFormat)
                    ' Centred 30 units past the row's column 2 position, using the same arithmetic
                    ' as the AxisDisplay 1 labels.
                    dx = Math.Round((Val(SharedState.SinData(w, 2)) + 30) - sz.Width / 2, 0)
                    dy = Int(3 / SharedState.scaleFactor)
                    _drawGraphics.DrawString(s0, l_font, mybrush, dx, dy)
                    _drawGraphics.ScaleTransform(1, -1)
                End If
            Next
        End If
        ' The brush, font and format are created in this method and disposed here.
        mybrush.Dispose()
        l_font.Dispose()
        strFormat.Dispose()
    End Sub
End Class
End Namespace
