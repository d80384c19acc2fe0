' Draws a temporary rubber-band preview of the current drawing operation straight onto the screen
' with ControlPaint's reversible (pixel-inverting) calls, so repeating an identical call restores
' the pixels underneath. The two cursor points are converted from main_bord client coordinates to
' screen coordinates and multiplied by a display magnification factor. Stored shape points are
' scaled once, guarded by _gridY. SharedState.WorkStyle and SharedState.WorkSentakuSyile then pick
' one drawing block (lines, rectangles, bands, squares or polygons). Those blocks read offsets
' from SharedState.ptSakuzu and write translated points into _trailPoints.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

#Region "メンバー"

    ''' <summary>
    ''' sPos is the anchor and ePos the current cursor, both in main_bord client coordinates. Every
    ''' branch ends in exactly one labelled drawing block followed by Exit Sub, or exits without
    ''' drawing.
    ''' </summary>
    Private Sub DrawScaledSelection(ByVal sPos As Point, ByVal ePos As Point)
        Dim r As Rectangle
        ' Stays 0 when HyojiKakudairitu is outside 1–5, and then every scaled coordinate below
        ' collapses to 0.
        Dim kakudai As Single = 0
        Dim A, B As Object
        Dim ii As Object
        Dim pas(1) As Point

        ' Maps the magnification setting 1..5 to the factors 1, 1.25, 1.5, 1.75 and 2.
        If SharedState.HyojiKakudairitu = 1 Then
            kakudai = 1
        ElseIf SharedState.HyojiKakudairitu = 2 Then
            kakudai = 1.25
        ElseIf SharedState.HyojiKakudairitu = 3 Then
            kakudai = 1.5
        ElseIf SharedState.HyojiKakudairitu = 4 Then
            kakudai = 1.75
        ElseIf SharedState.HyojiKakudairitu = 5 Then
            kakudai = 2
        End If

        ' ControlPaint's reversible drawing works in screen coordinates, so the conversion has to
        ' happen before the points are scaled.
        sPos = Me.main_bord.PointToScreen(sPos)
        ePos = Me.main_bord.PointToScreen(ePos)
        ' Point fields are Integer, so each product is rounded back to a whole pixel; for example
        ' X = 101 at factor 1.25 gives 126.25, stored as 126.
        sPos.X = sPos.X * kakudai
        sPos.Y = sPos.Y * kakudai
        ePos.X = ePos.X * kakudai
        ePos.Y = ePos.Y * kakudai

        ' The DXF-move flag and then the zoom button take precedence over every WorkStyle: the
        ' first always draws a plain line and the second always draws a rectangle.
        If SharedState.DxfMoveChk = True Then GoTo L1
        If ZoomInButton2.Checked Then GoTo L2

        ' With a positive click count the WorkStyle dispatch is skipped and control falls through
        ' into the plain-line block L1.
        If _clickCount <= 0 Then

            '直線の場合
            If SharedState.WorkStyle = 0 Or
               SharedState.WorkStyle = 6 _
                Or (SharedState.WorkStyle >= 8 And SharedState.WorkStyle < 18) _
                Or SharedState.WorkStyle = 20 _
                Or (SharedState.WorkStyle > 24 And SharedState.WorkStyle < 31) _
                Or SharedState.WorkStyle = 78 _
                Or SharedState.WorkStyle = 34 _
                Or (SharedState.WorkStyle > 37 And SharedState.WorkStyle < 69) _
                Or SharedState.WorkStyle = 37 _
                Or SharedState.WorkStyle = 69 _
                Or SharedState.WorkStyle = 111 _
                Or SharedState.WorkStyle = 124 _
                Or SharedState.WorkStyle = 125 _
                Then

                ' Together these tests cover styles 0, 6, 8–17, 20, 25–30, 34, 37–69, 78, 111, 124
                ' and 125, and all of them get a single line from anchor to cursor.
                GoTo L1

            ElseIf SharedState.WorkStyle = 7 Then
                ' Stored points are multiplied only while _gridY is 0, and setting it to 1 stops
                ' the factor from compounding on later calls (for example 1.25 would otherwise
                ' become 1.5625 on the second call).
                If _gridY = 0 Then
                    Sptk.X = Sptk.X * kakudai
                    Sptk.Y = Sptk.Y * kakudai
                End If
                _gridY = 1
                GoTo L3

                '円の場合
            ElseIf SharedState.WorkStyle = 2 _
                Or SharedState.WorkStyle = 3 _
                Or SharedState.WorkStyle = 112 _
                Or SharedState.WorkStyle = 300 Then

                ' The circle-type styles preview as the bounding rectangle of the drag, not as a
                ' curve.
                GoTo L2

                '矩形の場合
            ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Then
                ' Selection modes 0 and 6 show the open-rectangle preview L8, mode 1 shows the
                ' band/segment preview, and any other mode draws nothing.
                If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                    If _gridY = 0 Then
                        ' When SutiNyurokuData(16) is 0 the shape uses eight offset points (four
                        ' segments); otherwise it uses six (three segments). This matches the
                        ' counts used in L8.
                        If SharedState.SutiNyurokuData(16) = 0 Then
                            For i = 0 To 7
                                SharedState.ptSakuzu(i).X = SharedState.ptSakuzu(i).X * kakudai
                                SharedState.ptSakuzu(i).Y = SharedState.ptSakuzu(i).Y * kakudai
                            Next
                        Else
                            For i = 0 To 5
                                SharedState.ptSakuzu(i).X = SharedState.ptSakuzu(i).X * kakudai
                                SharedState.ptSakuzu(i).Y = SharedState.ptSakuzu(i).Y * kakudai
                            Next
                        End If
                    End If
                    _gridY = 1
                    GoTo L8
                ElseIf (SharedState.WorkSentakuSyile = 1) Then
                    ' While the button is held down, mode 1 shows a plain drag rectangle, and the
                    ' stored points are left unscaled at this point.
                    If (SharedState.bDown = True) Then
                        GoTo L2
                    End If
                    ' Each pending segment j owns the pair ptSakuzu(2j) and ptSakuzu(2j+1), so 2 ×
                    ' _pendingLineCount entries are scaled.
                    If _gridY = 0 Then
                        For j = 0 To _pendingLineCount - 1
                            SharedState.ptSakuzu(2 * j).X = SharedState.ptSakuzu(2 * j).X * kakudai
                            SharedState.ptSakuzu(2 * j).Y = SharedState.ptSakuzu(2 * j).Y * kakudai
                            SharedState.ptSakuzu(2 * j + 1).X = SharedState.ptSakuzu(2 * j + 1).X * kakudai
                            SharedState.ptSakuzu(2 * j + 1).Y = SharedState.ptSakuzu(2 * j + 1).Y * kakudai
                        Next
                    End If
                    _gridY = 1
                    ' Up to 10 pending segments get the detailed band preview; more than that fall
                    ' back to a single anchor-to-cursor line.
                    If (_pendingLineCount <= 10) Then GoTo L9
                    GoTo L1
                Else
                    Exit Sub
                End If

                '軸の場合
            ElseIf SharedState.WorkStyle = 18 Then
                ' Both axis end points are scaled once, in the same way as the other stored
                ' points.
                If _gridY = 0 Then
                    _axisPoint1.X = _axisPoint1.X * kakudai
                    _axisPoint1.Y = _axisPoint1.Y * kakudai
                    _axisPoint2.X = _axisPoint2.X * kakudai
                    _axisPoint2.Y = _axisPoint2.Y * kakudai
                End If
                _gridY = 1
                GoTo L5

            ElseIf SharedState.WorkStyle = 21 _
                Or SharedState.WorkStyle = 22 _
                Or SharedState.WorkStyle = 31 _
                Or SharedState.WorkStyle = 120 _
                Or SharedState.WorkStyle = 121 _
                Or SharedState.WorkStyle = 122 _
                Or SharedState.WorkStyle = 123 _
                Then

                ' For these styles only selection modes 0, 5, 8, 11, 12 and 20 produce a preview;
                ' any other mode draws nothing.
                If SharedState.WorkSentakuSyile <> 0 _
                    And SharedState.WorkSentakuSyile <> 5 _
                    And SharedState.WorkSentakuSyile <> 8 _
                    And SharedState.WorkSentakuSyile <> 11 _
                    And SharedState.WorkSentakuSyile <> 12 _
                    And SharedState.WorkSentakuSyile <> 20 _
                    Then Exit Sub
                If _gridY = 0 Then
                    Sptk.X = Sptk.X * kakudai
                    Sptk.Y = Sptk.Y * kakudai
                End If
                _gridY = 1
                GoTo L3

            ElseIf SharedState.WorkStyle = 19 _
                Then

                ' Style 19 previews only in selection mode 3, as the filled square of L6.
                If SharedState.WorkSentakuSyile = 3 Then
                    GoTo L6
                Else
                    Exit Sub
                End If

                '仮設材設計の場合（ロープ）
            ElseIf SharedState.WorkStyle = 35 Then

                ' Rope design: modes 0 and 6 move the closed outline of L4, mode 1 moves the
                ' two-point band of L7, and any other mode draws nothing.
                If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                    GoTo L4
                ElseIf SharedState.WorkSentakuSyile = 1 Then
                    GoTo L7
                Else
                    Exit Sub
                End If

            ElseIf SharedState.WorkStyle = 36 Then
                GoTo L10
            ElseIf SharedState.WorkStyle = 32 Then
                GoTo L11
            ElseIf SharedState.WorkStyle = 110 Then   '學習５－１

                ' Style 110 shows a drag rectangle while the button is down; otherwise it shows
                ' the segment preview of L9.
                If SharedState.bDown = True Then
                    GoTo L2
                Else
                    GoTo L9
                End If

            Else
                ' Any WorkStyle not listed above draws no preview.
                Exit Sub
            End If
        End If

L1:     '全般の直線表示
        ' This block is also reached from the line-style list, from the DXF-move flag and from the
        ' click-count check.
        ControlPaint.DrawReversibleLine(sPos, ePos, Color.Aqua)
        Exit Sub

L2:     '全般の矩形表示

        ' The rectangle is normalised to its top-left corner and a positive size. For example,
        ' anchor (300,200) and cursor (100,250) give X 100, Y 200, width 200 and height 50.
        If sPos.X < ePos.X Then
            r.X = sPos.X
        Else
            r.X = ePos.X
        End If

        If sPos.Y < ePos.Y Then
            r.Y = sPos.Y
        Else
            r.Y = ePos.Y
        End If

        r.Width = Math.Abs(sPos.X - ePos.X)
        r.Height = Math.Abs(sPos.Y - ePos.Y)

        ' DrawstyleChk chooses a dashed or a thick frame; the geometry is the same either way.
        If SharedState.DrawstyleChk = True Then
            ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Dashed)
        Else
            ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Thick)
        End If
        Exit Sub

L3:     '斜辺＆投影ありの場合

        ControlPaint.DrawReversibleLine(sPos, ePos, Color.Aqua)
        ' The second line, from the scaled Sptk to the cursor, is added only when Sankaku is 1.
        If SharedState.Sankaku = 1 Then ControlPaint.DrawReversibleLine(Sptk, ePos, Color.Aqua)
        Exit Sub

L4:       '仮設材設計（ロープ）斜辺長さ指定

        ' ptSakuzu entries are offsets that are translated by the cursor position, so the whole
        ' outline follows the mouse. Four points form a closed quadrilateral; otherwise three
        ' points form a closed triangle.
        If SharedState.SutiNyurokuData(16) = 0 Then
            _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
            _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
            _trailPoints(2) = SharedState.ptSakuzu(2) + ePos
            _trailPoints(3) = SharedState.ptSakuzu(3) + ePos
            ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(1), _trailPoints(2), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(2), _trailPoints(3), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(3), _trailPoints(0), Color.Aqua)
        Else
            _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
            _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
            _trailPoints(2) = SharedState.ptSakuzu(2) + ePos
            ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(1), _trailPoints(2), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(2), _trailPoints(0), Color.Aqua)
        End If
        Exit Sub

L5: 'ソイルセメント柱列の軸表示SSJIKU

        ControlPaint.DrawReversibleLine(_axisPoint1, ePos, Color.Aqua)
        ControlPaint.DrawReversibleLine(_axisPoint2, ePos, Color.Aqua)
        Exit Sub

L6:    '鋼管ロープの場合

        _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
        ' A filled square of side 160 × scaleFactor × kakudai is centred on the moved point. For
        ' example, scaleFactor 0.5 at factor 1.25 gives a 100-pixel square starting 50 pixels up
        ' and left of the point.
        r.X = _trailPoints(0).X - 80 * SharedState.scaleFactor * kakudai
        r.Y = _trailPoints(0).Y - 80 * SharedState.scaleFactor * kakudai
        r.Width = 160 * SharedState.scaleFactor * kakudai
        r.Height = 160 * SharedState.scaleFactor * kakudai

        ControlPaint.FillReversibleRectangle(r, Color.Aqua)
        Exit Sub

L7:      '仮設材設計ロープの場合

        _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
        _trailPoints(1) = SharedState.ptSakuzu(1) + ePos

        ' Any mode other than 3 draws a filled 80-unit band between the two points plus a 160-unit
        ' square at each end. Mode 3 draws only a thick 150-unit outline. A pair that is neither
        ' vertical nor horizontal gets no band, so mode 3 then draws nothing.
        If SharedState.TaiShindanKOHO <> 3 Then
            ' A vertical band starts 80 units above the first point and its height adds 160 units,
            ' so it runs past both ends. Because filling is pixel inversion, wherever the band and
            ' an end square overlap the pixels are inverted twice and return to the background.
            If _trailPoints(0).X = _trailPoints(1).X Then
                r.X = _trailPoints(0).X - 40 * SharedState.scaleFactor * kakudai
                r.Y = _trailPoints(0).Y - 80 * SharedState.scaleFactor * kakudai
                r.Width = 80 * SharedState.scaleFactor * kakudai
                r.Height = _trailPoints(1).Y - _trailPoints(0).Y + 160 * SharedState.scaleFactor * kakudai
                ControlPaint.FillReversibleRectangle(r, Color.Aqua)
            ElseIf _trailPoints(0).Y = _trailPoints(1).Y Then
                ' A horizontal band starts 80 units right of the first point and its width is
                ' reduced by 160 units, so it stops short of both ends.
                r.X = _trailPoints(0).X + 80 * SharedState.scaleFactor * kakudai
                r.Y = _trailPoints(0).Y - 40 * SharedState.scaleFactor * kakudai
                r.Width = _trailPoints(1).X - _trailPoints(0).X - 160 * SharedState.scaleFactor * kakudai
                r.Height = 80 * SharedState.scaleFactor * kakudai
                ControlPaint.FillReversibleRectangle(r, Color.Aqua)
            End If

            ' The end squares are drawn for every pair, including diagonal ones.
            r.X = _trailPoints(0).X - 80 * SharedState.scaleFactor * kakudai
            r.Y = _trailPoints(0).Y - 80 * SharedState.scaleFactor * kakudai
            r.Width = 160 * SharedState.scaleFactor * kakudai
            r.Height = 160 * SharedState.scaleFactor * kakudai
            ControlPaint.FillReversibleRectangle(r, Color.Aqua)

            r.X = _trailPoints(1).X - 80 * SharedState.scaleFactor * kakudai
            r.Y = _trailPoints(1).Y - 80 * SharedState.scaleFactor * kakudai
            r.Width = 160 * SharedState.scaleFactor * kakudai
            r.Height = 160 * SharedState.scaleFactor * kakudai
            ControlPaint.FillReversibleRectangle(r, Color.Aqua)

        Else
            ' The mode-3 frames span exactly from one point to the other, centred on the line with
            ' a half-width of 75 units.
            If _trailPoints(0).X = _trailPoints(1).X Then
                r.X = _trailPoints(0).X - 75 * SharedState.scaleFactor * kakudai
                r.Y = _trailPoints(0).Y
                r.Width = 150 * SharedState.scaleFactor * kakudai
                r.Height = _trailPoints(1).Y - _trailPoints(0).Y
                ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Thick)
            ElseIf _trailPoints(0).Y = _trailPoints(1).Y Then
                r.X = _trailPoints(0).X
                r.Y = _trailPoints(0).Y - 75 * SharedState.scaleFactor * kakudai
                r.Width = _trailPoints(1).X - _trailPoints(0).X
                r.Height = 150 * SharedState.scaleFactor * kakudai
                ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Thick)
            End If
        End If
        Exit Sub

L8: '開いた矩形の表示
        ' The anchor-to-cursor line is drawn first, and the stored segments are then drawn as
        ' separate unconnected lines: (0,1), (2,3) and so on.
        ControlPaint.DrawReversibleLine(sPos, ePos, Color.Aqua)

        ' Eight offsets give four segments, six offsets give three, matching the scaling step in
        ' the rectangle branch.
        If SharedState.SutiNyurokuData(16) = 0 Then
            _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
            _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
            _trailPoints(2) = SharedState.ptSakuzu(2) + ePos
            _trailPoints(3) = SharedState.ptSakuzu(3) + ePos
            _trailPoints(4) = SharedState.ptSakuzu(4) + ePos
            _trailPoints(5) = SharedState.ptSakuzu(5) + ePos
            _trailPoints(6) = SharedState.ptSakuzu(6) + ePos
            _trailPoints(7) = SharedState.ptSakuzu(7) + ePos

            ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(2), _trailPoints(3), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(4), _trailPoints(5), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(6), _trailPoints(7), Color.Aqua)
        Else
            _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
            _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
            _trailPoints(2) = SharedState.ptSakuzu(2) + ePos
            _trailPoints(3) = SharedState.ptSakuzu(3) + ePos
            _trailPoints(4) = SharedState.ptSakuzu(4) + ePos
            _trailPoints(5) = SharedState.ptSakuzu(5) + ePos

            ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(2), _trailPoints(3), Color.Aqua)
            ControlPaint.DrawReversibleLine(_trailPoints(4), _trailPoints(5), Color.Aqua)
        End If
        Exit Sub

L9:     '全般の直線表示
        ControlPaint.DrawReversibleLine(sPos, ePos, Color.Aqua)

        If SharedState.TaiShindanKOHO <> 3 Then
            ' Each pending segment is moved to the cursor. SavedCadData row j+1, with the row
            ' index starting at 1, decides whether that segment is drawn as a thin line (value 1)
            ' or as a band.
            For j = 0 To _pendingLineCount - 1
                _trailPoints(2 * j) = SharedState.ptSakuzu(2 * j) + ePos
                _trailPoints(2 * j + 1) = SharedState.ptSakuzu(2 * j + 1) + ePos
                ' A value of 1 in column 0 of the segment's SavedCadData row means a plain line
                ' instead of a band.
                If SavedCadData(j + 1, 0) = 1 Then
                    ControlPaint.DrawReversibleLine(_trailPoints(2 * j), _trailPoints(2 * j + 1), Color.Aqua)
                Else
                    ' Coincident end points also take this vertical branch, because their X values
                    ' are equal. The diagonal branch therefore never divides by a zero length.
                    If _trailPoints(2 * j).X = _trailPoints(2 * j + 1).X Then
                        r.X = _trailPoints(2 * j).X - 40 * SharedState.scaleFactor * kakudai
                        r.Y = _trailPoints(2 * j).Y - 80 * SharedState.scaleFactor * kakudai
                        r.Width = 80 * SharedState.scaleFactor * kakudai
                        r.Height = _trailPoints(2 * j + 1).Y - _trailPoints(2 * j).Y + 160 * SharedState.scaleFactor * kakudai
                        ControlPaint.FillReversibleRectangle(r, Color.Aqua)
                    ElseIf _trailPoints(2 * j).Y = _trailPoints(2 * j + 1).Y Then
                        r.X = _trailPoints(2 * j).X + 80 * SharedState.scaleFactor * kakudai
                        r.Y = _trailPoints(2 * j).Y - 40 * SharedState.scaleFactor * kakudai
                        r.Width = _trailPoints(2 * j + 1).X - _trailPoints(2 * j).X - 160 * SharedState.scaleFactor * kakudai
                        r.Height = 80 * SharedState.scaleFactor * kakudai
                        ControlPaint.FillReversibleRectangle(r, Color.Aqua)
                    Else
                        ' A and B are the segment's X and Y deltas, and (B, −A) is perpendicular
                        ' to the segment.
                        A = _trailPoints(2 * j).X - _trailPoints(2 * j + 1).X
                        B = _trailPoints(2 * j).Y - _trailPoints(2 * j + 1).Y
                        ' ii scales that perpendicular to a length of 40. For example, points
                        ' (0,0) and (30,40) give A −30, B −40 and length 50, so ii is 0.8 and the
                        ' offset is (−32, 24), which is 40 long before scaleFactor and kakudai are
                        ' applied.
                        ii = 40.0# / Math.Sqrt(A ^ 2 + B ^ 2)

                        ' Two parallel lines offset to either side of the segment outline the band
                        ' for a diagonal segment.
                        pas(0).X = _trailPoints(2 * j).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j).Y - A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j + 1).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j + 1).Y - A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                        pas(0).X = _trailPoints(2 * j).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j).Y + A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j + 1).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j + 1).Y + A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                    End If
                End If
            Next
        Else
            For j = 0 To _pendingLineCount - 1
                _trailPoints(2 * j) = SharedState.ptSakuzu(2 * j) + ePos
                _trailPoints(2 * j + 1) = SharedState.ptSakuzu(2 * j + 1) + ePos
                ' Mode 3 uses the same per-segment rule, but with 75-unit half-widths and outlined
                ' rather than filled bands.
                If SavedCadData(j + 1, 0) = 1 Then
                    ControlPaint.DrawReversibleLine(_trailPoints(2 * j), _trailPoints(2 * j + 1), Color.Aqua)
                Else
                    If _trailPoints(2 * j).X = _trailPoints(2 * j + 1).X Then
                        r.X = _trailPoints(2 * j).X - 75 * SharedState.scaleFactor * kakudai
                        r.Y = _trailPoints(2 * j).Y
                        r.Width = 150 * SharedState.scaleFactor * kakudai
                        r.Height = _trailPoints(2 * j + 1).Y - _trailPoints(2 * j).Y
                        ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Thick)
                    ElseIf _trailPoints(2 * j).Y = _trailPoints(2 * j + 1).Y Then
                        r.X = _trailPoints(2 * j).X
                        r.Y = _trailPoints(2 * j).Y - 75 * SharedState.scaleFactor * kakudai
                        r.Width = _trailPoints(2 * j + 1).X - _trailPoints(2 * j).X
                        r.Height = 150 * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleFrame(r, Color.Aqua, FrameStyle.Thick)
                    Else
                        A = _trailPoints(2 * j).X - _trailPoints(2 * j + 1).X
                        B = _trailPoints(2 * j).Y - _trailPoints(2 * j + 1).Y
                        ' The offset length here is 75 instead of 40, matching the 150-unit frames
                        ' used for straight segments.
                        ii = 75.0# / Math.Sqrt(A ^ 2 + B ^ 2)

                        pas(0).X = _trailPoints(2 * j).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j).Y - A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j + 1).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j + 1).Y - A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                        pas(0).X = _trailPoints(2 * j).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j).Y + A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j + 1).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j + 1).Y + A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                        ' These two extra lines cap the diagonal band at each end point, which
                        ' closes the outline into a quadrilateral.
                        pas(0).X = _trailPoints(2 * j).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j).Y - A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j).Y + A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                        pas(0).X = _trailPoints(2 * j + 1).X + B * ii * SharedState.scaleFactor * kakudai
                        pas(0).Y = _trailPoints(2 * j + 1).Y - A * ii * SharedState.scaleFactor * kakudai
                        pas(1).X = _trailPoints(2 * j + 1).X - B * ii * SharedState.scaleFactor * kakudai
                        pas(1).Y = _trailPoints(2 * j + 1).Y + A * ii * SharedState.scaleFactor * kakudai
                        ControlPaint.DrawReversibleLine(pas(0), pas(1), Color.Aqua)

                    End If
                End If
            Next
        End If
        Exit Sub
L10:   '腰掛式仮設

        ' The three offsets form a closed triangle that follows the cursor.
        _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
        _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
        _trailPoints(2) = SharedState.ptSakuzu(2) + ePos

        ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
        ControlPaint.DrawReversibleLine(_trailPoints(1), _trailPoints(2), Color.Aqua)
        ControlPaint.DrawReversibleLine(_trailPoints(2), _trailPoints(0), Color.Aqua)
        Exit Sub

L11:   '桟橋斜杭の表示
        ' A single stored segment is translated by the cursor and drawn as one line.
        _trailPoints(0) = SharedState.ptSakuzu(0) + ePos
        _trailPoints(1) = SharedState.ptSakuzu(1) + ePos
        ControlPaint.DrawReversibleLine(_trailPoints(0), _trailPoints(1), Color.Aqua)
        Exit Sub

    End Sub

#End Region

End Class
End Namespace
