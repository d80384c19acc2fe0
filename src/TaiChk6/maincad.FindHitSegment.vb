' Finds which stored line segment lies under the click point and stores its row number in
' _hitIndex. SharedState.Kaisu picks one of three tables in SharedState (DxfData1, DxfData2 or
' DxfData3). Each table holds x1, y1, x2, y2 in columns 1 to 4 of rows 1 through its count. Each
' row must pass a distance test against the line through its ends, then a span test that depends
' on whether the segment is horizontal, vertical or sloped. The first row that passes both is
' kept, and _hitIndex stays 0 when none does.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
    Private Sub ResetState()

    End Sub
    ''' <summary>
    ''' カーソル位置に掛かるデータの配列インデックスを_hitIndexに代入する
    ''' </summary>
    Private Sub FindHitSegment()
        Dim Resolution As Double
        Dim c1x As Double
        Dim c1y As Double
        Dim iny As Integer
        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim dx As Double
        Dim dy As Double
        Dim disq As Double
        Dim cros As Double
        Dim dot As Double
        Dim dis As Double
        Dim RAD As Double
        Dim stx As Double
        Dim sty As Double

        x1 = 0

        y1 = 0

        x2 = 0

        y2 = 0

        ' Zero means no hit, because rows are numbered from 1. It is set before any early Exit
        ' Sub, so an empty table or an unrecognised Kaisu value also leaves 0.
        _hitIndex = 0

        ' Strict margin for the distance test. A zero-length segment gives exactly 0 and so never
        ' passes.
        Resolution = 0.000001

        'カーソルの位置を逃がす

        c1x = ClickX
        ' The point tested is (ClickX, BaseOffset), copied into locals once so every row is
        ' compared with the same position.
        c1y = BaseOffset

        ' SharedState.Gosa acts as the largest perpendicular distance from the point to a
        ' segment's line that still counts as a hit. A value of 0 makes dis at most 0, so nothing
        ' can be hit.
        RAD = SharedState.Gosa

        ' Kaisu values 1, 2 and 3 each select one table, and any other value skips the search.
        If SharedState.Kaisu = 1 Then
            'ファイルデータ１から

            If SharedState.DxfData1count = 0 Then Exit Sub

            'ファイルデータが入っていないならここまで

            For iny = 1 To SharedState.DxfData1count

                'ファイルデータ１の配列

                'インデックス全検索

                x1 = SharedState.DxfData1(iny, 1)

                y1 = SharedState.DxfData1(iny, 2)

                x2 = SharedState.DxfData1(iny, 3)

                y2 = SharedState.DxfData1(iny, 4)

                dx = x2 - x1

                dy = y2 - y1


                disq = dx ^ 2 + dy ^ 2

                stx = c1x - x1

                sty = c1y - y1

                ' Cross product of the segment direction and the vector from the first end to the
                ' point. Its size divided by the segment length is the perpendicular distance to
                ' the infinite line.
                cros = dx * sty - dy * stx

                dot = dx * stx + dy * sty

                ' This is positive exactly when that distance is below RAD, tested without a
                ' square root as RAD²·|d|² − cross² > 0. Example: ends (0,0) and (10,0), RAD 2,
                ' point (5,1) gives disq 100, cros 10, dis 400 − 100 = 300, a hit. Point (5,3)
                ' gives cros 30 and dis −500, a miss.
                dis = (RAD ^ 2) * disq - (cros ^ 2)

                '外積

                '内積

                'もし基準円に入っていれば

                If dis > Resolution Then
                    ' The distance test covers the whole infinite line, so a horizontal segment
                    ' also needs the point strictly between its ends along x. Either end order is
                    ' accepted, and a point level with an end fails.
                    If y1 = y2 Then
                        If x1 <= x2 And x1 < c1x And x2 > c1x Then

                            _hitIndex = iny

                            Exit For

                        Else

                            If x1 >= x2 And x1 > c1x And x2 < c1x Then

                                _hitIndex = iny

                                Exit For

                            Else

                                ' Moves on to the next row, which is the same flow as falling out
                                ' of the If blocks.
                                GoTo NextData1

                            End If

                        End If

                    Else

                        ' A vertical segment gets the same strict span check along y.
                        If x1 = x2 Then
                            If y1 <= y2 And y1 < c1y And y2 > c1y Then

                                _hitIndex = iny

                                Exit For

                            Else

                                If y1 >= y2 And y1 > c1y And y2 < c1y Then

                                    _hitIndex = iny

                                    Exit For

                                Else

                                    GoTo NextData1

                                End If

                            End If

                        Else

                            ' A sloped segment only needs the point inside its bounding box
                            ' widened by 100 on every side, so a point on the line up to 100 units
                            ' past an end still hits. Example: ends (0,0) and (100,100), point
                            ' (150,150): cros is 0, and x lies between −100 and 200, y likewise,
                            ' so the row is taken.
                            If (x1 <= x2 And x1 - 100 < c1x And x2 + 100 > c1x) _
                            Or
                               (x1 >= x2 And x1 + 100 > c1x And x2 - 100 < c1x) Then

                                If (y1 <= y2 And y1 - 100 < c1y And y2 + 100 > c1y) _
                                Or
                                   (y1 >= y2 And y1 + 100 > c1y And y2 - 100 < c1y) Then
                                    ' The first match wins, and later rows are not examined even
                                    ' if they lie closer.
                                    _hitIndex = iny
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
' Target of the GoTo jumps, and also reached when a row fails the distance test.
NextData1:

            Next

        Else

            ' Runs the same search over DxfData2, with the same columns, tolerance and span rules.
            If SharedState.Kaisu = 2 Then
                'ファイルデータ２から

                If SharedState.DxfData2count = 0 Then Exit Sub

                'ファイルデータが入っていないならここまで

                For iny = 1 To SharedState.DxfData2count

                    x1 = SharedState.DxfData2(iny, 1)

                    y1 = SharedState.DxfData2(iny, 2)

                    x2 = SharedState.DxfData2(iny, 3)

                    y2 = SharedState.DxfData2(iny, 4)

                    dx = x2 - x1

                    dy = y2 - y1


                    disq = dx ^ 2 + dy ^ 2

                    stx = c1x - x1

                    sty = c1y - y1

                    cros = dx * sty - dy * stx

                    dot = dx * stx + dy * sty

                    ' Same squared-distance test as for table 1.
                    dis = (RAD ^ 2) * disq - (cros ^ 2)

                    '外積

                    '内積

                    'もし基準円に入っていれば

                    If dis > Resolution Then
                        ' Horizontal segment: strict span along x.
                        If y1 = y2 Then
                            If x1 <= x2 And x1 < c1x And x2 > c1x Then

                                _hitIndex = iny

                                Exit For

                            Else

                                If x1 >= x2 And x1 > c1x And x2 < c1x Then

                                    _hitIndex = iny

                                    Exit For

                                Else

                                    GoTo NextData2

                                End If

                            End If

                        Else

                            ' Vertical segment: strict span along y.
                            If x1 = x2 Then
                                If y1 <= y2 And y1 < c1y And y2 > c1y Then

                                    _hitIndex = iny

                                    Exit For

                                Else

                                    If y1 >= y2 And y1 > c1y And y2 < c1y Then

                                        _hitIndex = iny

                                        Exit For

                                    Else

                                        GoTo NextData2

                                    End If

                                End If

                            Else

                                ' Sloped segment: the bounding box is widened by 100, as for table
                                ' 1.
                                If (x1 <= x2 And x1 - 100 < c1x And x2 + 100 > c1x) _
                                Or
                                   (x1 >= x2 And x1 + 100 > c1x And x2 - 100 < c1x) Then

                                    If (y1 <= y2 And y1 - 100 < c1y And y2 + 100 > c1y) _
                                    Or
                                       (y1 >= y2 And y1 + 100 > c1y And y2 - 100 < c1y) Then
                                        _hitIndex = iny
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    End If
' Reached by the jumps and by rows failing the distance test.
NextData2:

                Next

            Else

                ' Runs the same search over DxfData3.
                If SharedState.Kaisu = 3 Then
                    'ファイルデーター３から

                    If SharedState.DxfData3count = 0 Then Exit Sub

                    'ファイルデータが入っていないならここまで

                    For iny = 1 To SharedState.DxfData3count

                        x1 = SharedState.DxfData3(iny, 1)

                        y1 = SharedState.DxfData3(iny, 2)

                        x2 = SharedState.DxfData3(iny, 3)

                        y2 = SharedState.DxfData3(iny, 4)

                        dx = x2 - x1

                        dy = y2 - y1


                        disq = dx ^ 2 + dy ^ 2

                        stx = c1x - x1

                        sty = c1y - y1

                        cros = dx * sty - dy * stx

                        dot = dx * stx + dy * sty

                        ' Same squared-distance test: hit only when the perpendicular distance is
                        ' below RAD.
                        dis = (RAD ^ 2) * disq - (cros ^ 2)

                        '外積

                        '内積

                        'もし基準円に入っていれば

                        If dis > Resolution Then
                            ' Horizontal segment: strict span along x.
                            If y1 = y2 Then
                                If x1 <= x2 And x1 < c1x And x2 > c1x Then

                                    _hitIndex = iny

                                    Exit For

                                Else

                                    If x1 >= x2 And x1 > c1x And x2 < c1x Then

                                        _hitIndex = iny

                                        Exit For

                                    Else

                                        GoTo NextData3

                                    End If

                                End If

                            Else

                                ' Vertical segment: strict span along y.
                                If x1 = x2 Then
                                    If y1 <= y2 And y1 < c1y And y2 > c1y Then

                                        _hitIndex = iny

                                        Exit For

                                    Else

                                        If y1 >= y2 And y1 > c1y And y2 < c1y Then

                                            _hitIndex = iny

                                            Exit For

                                        Else

                                            GoTo NextData3

                                        End If

                                    End If

                                Else

                                    ' Sloped segment: the bounding box is widened by 100 on every
                                    ' side.
                                    If (x1 <= x2 And x1 - 100 < c1x And x2 + 100 > c1x) _
                                    Or
                                       (x1 >= x2 And x1 + 100 > c1x And x2 - 100 < c1x) Then

                                        If (y1 <= y2 And y1 - 100 < c1y And y2 + 100 > c1y) _
                                        Or
                                           (y1 >= y2 And y1 + 100 > c1y And y2 - 100 < c1y) Then
                                            _hitIndex = iny
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
' Reached by the jumps and by rows failing the distance test. After the last row, _hitIndex is
' still 0 if nothing matched.
NextData3:

                    Next
                End If
            End If
        End If
    End Sub


End Class
End Namespace
