' Finds grid intersections on each floor where the drawn shapes form a corner, then counts how
' many of those corners lack the lines expected along their two edges. For each floor, every
' pairing of a Y value from ListBox3 with an X value from ListBox4 is probed at four points 300
' units off diagonally. Each probe is tested against the floor's rectangles and then its
' triangles, and a point with exactly one or exactly three covered quadrants is stored in
' SharedState.SumiKadoData. A second pass looks for type-4 lines leaving each stored point along X
' and along Y, and raises SumiKadoKasyo0 when neither is found or SumiKadoKasyo1 when only one is.
' The floor being processed is held in the shared field _filterId while FillStartPoints and
' FillFilteredPoints run, and SharedState.Kaidate decides whether one, two or three floors are
' processed.
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits Form

        ''' <summary>
        ''' Its results are the per-floor tallies in SumiKadoKasyo0 and SumiKadoKasyo1 (indices 1 to
        ''' 3), plus SumiKadoData and SumiKadoCount. The last two are cleared at the start of each
        ''' floor, so after returning they describe only the last floor processed. CadData columns
        ''' used here: 0 is the line type (2 for rectangle edges, 4 for the lines being checked, 5
        ''' for triangle edges), 1 to 4 are the start and end X and Y, 5 is a mark, 8 is the floor
        ''' and 9 is the shape number.
        ''' </summary>
        Private Sub CountSumiKado()

            Dim a1, b1, c1, a2, b2, c2, det, epsilon, dx1, dx2, dy1, dy2 As Double
            Dim floorIndex As Integer
            Dim i, j, hitCount, lineIndex, crossCount, rowY, rowX As Integer
            Dim corner As Object
            Dim hasX, hasY, rightAngleType As Object
            Dim cornerCodes As String
            Dim widthText As String
            ' The two slots hold the X values where the horizontal scan line crosses a triangle's
            ' edges, and crossYs below holds the matching Y values. Only two are kept because the
            ' check runs as soon as the second crossing is found.
            Dim crossXs(1) As Double
            Dim minX, maxX As Object
            Dim crossYs(1) As Double
            Dim minY, maxY As Object
            Dim lineMark As String
            Dim scanX1, scanX2, segX1, segX2 As Double
            Dim testX As Integer
            Dim scanY1, scanY2, segY1, segY2 As Double
            Dim testY As Integer
            Dim viewLeft, viewRight As Integer
            Dim edge As Integer

            lineMark = ""
            scanX1 = 0
            scanY1 = 0
            scanX2 = 0
            scanY2 = 0
            segX1 = 0
            segY1 = 0
            segX2 = 0
            segY2 = 0

            ' Used only to treat the scan line and a triangle edge as parallel when the
            ' determinant of their line equations is this close to zero.
            epsilon = 0.000001

            ' With no lines, the method leaves before the tallies below are cleared, so
            ' SumiKadoKasyo0 and SumiKadoKasyo1 keep whatever values they held before.
            If SharedState.LineCount = 0 Then
                Exit Sub
            End If

            ' Index 0 is cleared along with floors 1 to 3, although only indices 1 to 3 are ever
            ' incremented.
            For i = 0 To 3
                SharedState.SumiKadoKasyo0(i) = 0
                SharedState.SumiKadoKasyo1(i) = 0
            Next i

            _filterId = 0

            ' Each floor is processed in turn. The Kaidate checks at the end of this loop stop
            ' after floor 1 or floor 2, so later floors are never reached in those cases.
            For floorIndex = 1 To 3

                ' Set before FillStartPoints and every CadData filter below, so that everything in
                ' this pass sees only the current floor's lines.
                _filterId = floorIndex

                '       ***     初期化
                For i = 0 To 101
                    ' SumiKadoData is addressed as 0 to 101 by 0 to 10. Row 0 is never filled,
                    ' rows from 1 upward hold one corner each, and columns 0 to 5 are the only
                    ' ones written.
                    For j = 0 To 10
                        SharedState.SumiKadoData(i, j) = 0
                    Next j
                Next i
                SharedState.SumiKadoCount = 0
                ' Called after the per-floor reset and before any grid row is read, once for each
                ' floor.
                FillStartPoints()

                ' Outer loop over Y grid values. If no type-2 or type-5 line on this floor encodes
                ' to the current item, _filterValue is not reassigned and keeps the value from the
                ' previous row or earlier. When several lines match, the last one wins, but every
                ' match encodes to the same text.
                For rowY = 0 To ListBox3.Items.Count - 1

                    ' Grid values are stored as tenths offset by 500000, e.g. an item "512000"
                    ' stands for 1200 and "498500" for -150. Undoing that in floating point can
                    ' miss the stored value in its last bits (0.6000000000000001 comes back as
                    ' 0.6), so the value is taken from the row that encodes to the item's text,
                    ' as FillStartPoints compares them.
                    For lineIndex = 1 To SharedState.LineCount
                        If SharedState.CadData(lineIndex, 8) = _filterId And (SharedState.CadData(lineIndex, 0) = 2 Or SharedState.CadData(lineIndex, 0) = 5) Then
                            If ListBox3.Items(rowY).ToString = (SharedState.CadData(lineIndex, 2) * 10 + 500000).ToString Then _filterValue = CDbl(SharedState.CadData(lineIndex, 2))
                            If ListBox3.Items(rowY).ToString = (SharedState.CadData(lineIndex, 4) * 10 + 500000).ToString Then _filterValue = CDbl(SharedState.CadData(lineIndex, 4))
                        End If
                    Next lineIndex

                    ' Called once _filterValue holds the current row's Y, and before the X loop
                    ' begins.
                    FillFilteredPoints()

                    ' Inner loop over X grid values, so every Y row is paired with every X column.
                    ' The result for _cornerX is reached the same way as for _filterValue and
                    ' carries the same rule when nothing matches.
                    For rowX = 0 To ListBox4.Items.Count - 1

                        ' Taken from its row in the same way as _filterValue.
                        For lineIndex = 1 To SharedState.LineCount
                            If SharedState.CadData(lineIndex, 8) = _filterId And (SharedState.CadData(lineIndex, 0) = 2 Or SharedState.CadData(lineIndex, 0) = 5) Then
                                If ListBox4.Items(rowX).ToString = (SharedState.CadData(lineIndex, 1) * 10 + 500000).ToString Then _cornerX = SharedState.CadData(lineIndex, 1)
                                If ListBox4.Items(rowX).ToString = (SharedState.CadData(lineIndex, 3) * 10 + 500000).ToString Then _cornerX = SharedState.CadData(lineIndex, 3)
                            End If
                        Next lineIndex
                        ' Collects, in the order 1 to 4, the digit of every quadrant whose probe
                        ' point falls inside a shape, for example "3" or "134".
                        cornerCodes = ""

                        ' Quadrant numbering for the probe points around (_cornerX, _filterValue):
                        ' 1 is left-below, 2 is left-above, 3 is right-above and 4 is right-below.
                        ' Each probe is 300 units off on both axes, for example grid point (1200,
                        ' 0) gives (900, -300), (900, 300), (1500, 300) and (1500, -300).
                        For corner = 1 To 4
                            If corner = 1 Then
                                ' testX and testY are Integer, so a grid value with a tenth is
                                ' rounded on assignment. VB uses banker's rounding, so 1200.5 -
                                ' 300 = 900.5 becomes 900.
                                testX = _cornerX - 300
                                testY = _filterValue - 300
                            ElseIf corner = 2 Then
                                testX = _cornerX - 300
                                testY = _filterValue + 300
                            ElseIf corner = 3 Then
                                testX = _cornerX + 300
                                testY = _filterValue + 300
                            ElseIf corner = 4 Then
                                testX = _cornerX + 300
                                testY = _filterValue - 300
                            End If

                            ' These bounds are Object and are reset for each probe. A rectangle is
                            ' only tested after both of its rows have been found, so the zeros
                            ' never decide a test.
                            minX = 0
                            maxX = 0
                            minY = 0
                            maxY = 0

                            ' Rectangle pass: shape numbers 1 to Kaku4Count in column 9. Each one
                            ' takes its bounding box from its first two matching type-2 rows on
                            ' this floor.
                            For j = 1 To SharedState.Kaku4Count
                                hitCount = 0

                                For lineIndex = 1 To SharedState.LineCount
                                    lineMark = ""
                                    ' lineMark takes the row's column-5 text only when Val of that
                                    ' text is 0, and is left empty otherwise. The next test
                                    ' therefore skips a row only when that text also equals
                                    ' Messages.ifj().
                                    If SharedState.CadData(lineIndex, 9) = j And SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 2 And Val(SharedState.CadData(lineIndex, 5)) = 0 Then
                                        lineMark = SharedState.CadData(lineIndex, 5)
                                    End If
                                    If SharedState.CadData(lineIndex, 9) = j And SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 2 And lineMark <> Messages.ifj() Then
                                        ' The first matching row supplies X1 together with both of
                                        ' its Y values (columns 2 and 4). Only column 3 of the
                                        ' second row is used, so the box spans the first row's X1
                                        ' to the second row's X2.
                                        If hitCount = 0 Then
                                            SharedState.WCoordX1 = SharedState.CadData(lineIndex, 1)
                                            SharedState.WCoordY1 = SharedState.CadData(lineIndex, 2)
                                            SharedState.WCoordY2 = SharedState.CadData(lineIndex, 4)
                                            hitCount = 1
                                        ElseIf hitCount = 1 Then
                                            hitCount = 2
                                            SharedState.WCoordX2 = SharedState.CadData(lineIndex, 3)
                                            GoTo sortBounds
                                        End If
                                    End If
                                Next lineIndex
                                GoTo nextRect
sortBounds:
                                '        *** ａｂを並べ替え
                                If SharedState.WCoordX1 < SharedState.WCoordX2 Then
                                    minX = SharedState.WCoordX1
                                    maxX = SharedState.WCoordX2
                                Else
                                    maxX = SharedState.WCoordX1
                                    minX = SharedState.WCoordX2
                                End If
                                If SharedState.WCoordY1 < SharedState.WCoordY2 Then
                                    minY = SharedState.WCoordY1
                                    maxY = SharedState.WCoordY2
                                Else
                                    maxY = SharedState.WCoordY1
                                    minY = SharedState.WCoordY2
                                End If
                                ' Strictly inside only, so a probe exactly on an edge does not
                                ' count. For a box of 0..6000 by 0..4000 and grid point (0, 0),
                                ' only quadrant 3's probe (300, 300) is inside, which leaves
                                ' cornerCodes as "3".
                                If minX < testX And testX < maxX And minY < testY And testY < maxY Then
                                    cornerCodes = cornerCodes & Trim(Str(corner))
                                    ' A quadrant counts once, whichever shape covers it first, so
                                    ' no other rectangle or triangle is tested for this probe.
                                    GoTo nextCorner
                                End If
nextRect:
                            Next j

                            ' Triangle pass, reached only when no rectangle contains the probe. It
                            ' draws a horizontal line through the probe at y = testY, finds where
                            ' it crosses the triangle's edges, and counts the probe as inside when
                            ' testX lies strictly between two crossings.
                            If SharedState.Kaku3Count > 0 Then
                                ' The scan line spans the visible drawing width in model units.
                                ' widthText is a String, so Int's result is stored as text and
                                ' converted back to a number by the arithmetic on the next two
                                ' lines.
                                widthText = Int(main_bord.Width / SharedState.scaleFactor)
                                ' Example: Width 800 and scaleFactor 0.1 give widthText 8000. With
                                ' GentenX 0.5, viewLeft = Int(-4000 - 4000) = -8000 and viewRight
                                ' = Int(4000 - 4000) = 0.
                                viewLeft = Int(-widthText / 2 - widthText * SharedState.GentenX)
                                viewRight = Int(widthText / 2 - widthText * SharedState.GentenX)
                                ' Each triangle number j in column 9 is matched against type-5
                                ' rows on this floor. Only the start point (columns 1 and 2) of
                                ' each row is used as a vertex.
                                For j = 1 To SharedState.Kaku3Count
                                    hitCount = 0
                                    For lineIndex = 1 To SharedState.LineCount
                                        If SharedState.CadData(lineIndex, 9) = j And SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 5 Then
                                            hitCount = hitCount + 1
                                            ' The first row's start point is stored twice, as
                                            ' vertex 0 and again as vertex 3, so that edge 2
                                            ' (vertex 2 to vertex 3) closes the triangle back to
                                            ' its first vertex.
                                            If hitCount = 1 Then
                                                _pointXs(0) = SharedState.CadData(lineIndex, 1)
                                                _pointYs(0) = SharedState.CadData(lineIndex, 2)
                                                _pointXs(3) = SharedState.CadData(lineIndex, 1)
                                                _pointYs(3) = SharedState.CadData(lineIndex, 2)
                                            ElseIf hitCount = 2 Then
                                                _pointXs(1) = SharedState.CadData(lineIndex, 1)
                                                _pointYs(1) = SharedState.CadData(lineIndex, 2)
                                            Else
                                                ' This branch runs for the third row and again for
                                                ' any later row with the same number. Those later
                                                ' rows re-run the test on the same three vertices,
                                                ' because only the third row overwrites vertex 2.
                                                If hitCount = 3 Then
                                                    _pointXs(2) = SharedState.CadData(lineIndex, 1)
                                                    _pointYs(2) = SharedState.CadData(lineIndex, 2)
                                                End If
                                                ' The scan line is rebuilt and crossCount reset each
                                                ' time, so a test of one triangle never sees
                                                ' crossings from another.
                                                scanX1 = viewLeft
                                                scanY1 = testY
                                                scanX2 = viewRight
                                                scanY2 = testY
                                                dx1 = scanX2 - scanX1
                                                dy1 = scanY2 - scanY1
                                                ' The line through (x1, y1) and (x2, y2) is written
                                                ' as a*x + b*y + c = 0 with a = -dy, b = dx and c =
                                                ' x1*y2 - x2*y1. Substituting (x1, y1) gives zero,
                                                ' which can be used to check the form.
                                                a1 = -dy1
                                                b1 = dx1
                                                c1 = scanX1 * scanY2 - scanX2 * scanY1

                                                crossCount = 0

                                                ' Edges 0, 1 and 2 join vertices 0-1, 1-2 and 2-3,
                                                ' where vertex 3 is vertex 0 again.
                                                For edge = 0 To 2

                                                    segX1 = CDbl(_pointXs(edge))
                                                    segY1 = CDbl(_pointYs(edge))
                                                    segX2 = CDbl(_pointXs(edge + 1))
                                                    segY2 = CDbl(_pointYs(edge + 1))
                                                    dx2 = segX2 - segX1
                                                    dy2 = segY2 - segY1
                                                    a2 = -dy2
                                                    b2 = dx2
                                                    c2 = segX1 * segY2 - segX2 * segY1
                                                    '     det=0なら平行
                                                    det = a1 * b2 - a2 * b1
                                                    ' Because the scan line is horizontal, the
                                                    ' determinant reduces to (viewRight - viewLeft) *
                                                    ' dy2. A horizontal edge is therefore always
                                                    ' skipped, and so is every edge when viewLeft equals
                                                    ' viewRight.
                                                    If Math.Abs(det) < epsilon Then
                                                        GoTo nextEdge
                                                    End If
                                                    ' Cramer's rule gives the crossing, which is then
                                                    ' cut toward zero to one decimal. For example,
                                                    ' 123.456 becomes Fix(1234.56) / 10 = 123.4, and
                                                    ' -123.456 becomes -123.4. Slot 4 of the vertex
                                                    ' arrays is used as scratch space for the crossing.
                                                    _pointXs(4) = Fix((b1 * c2 - b2 * c1) / det * 10) / 10
                                                    _pointYs(4) = Fix((a2 * c1 - a1 * c2) / det * 10) / 10
                                                    ' A vertical edge is checked on Y alone. When the
                                                    ' edge runs upward, a crossing at either end counts.
                                                    ' When it runs downward, the crossing must lie
                                                    ' strictly between its ends.
                                                    If _pointXs(edge) = _pointXs(edge + 1) Then
                                                        If _pointYs(edge) <= _pointYs(edge + 1) And _pointYs(edge) <= _pointYs(4) And _pointYs(4) <= _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        ElseIf _pointYs(edge) > _pointYs(edge + 1) And _pointYs(edge) > _pointYs(4) And _pointYs(4) > _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        End If
                                                    ElseIf _pointXs(edge) <= _pointXs(edge + 1) And _pointXs(edge) <= _pointXs(4) And _pointXs(4) <= _pointXs(edge + 1) Then
                                                        If _pointYs(edge) <= _pointYs(edge + 1) And _pointYs(edge) <= _pointYs(4) And _pointYs(4) <= _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        ElseIf _pointYs(edge) > _pointYs(edge + 1) And _pointYs(edge) > _pointYs(4) And _pointYs(4) > _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        End If
                                                    ElseIf _pointXs(edge) > _pointXs(edge + 1) And _pointXs(edge) > _pointXs(4) And _pointXs(4) > _pointXs(edge + 1) Then
                                                        If _pointYs(edge) <= _pointYs(edge + 1) And _pointYs(edge) <= _pointYs(4) And _pointYs(4) <= _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        ElseIf _pointYs(edge) > _pointYs(edge + 1) And _pointYs(edge) > _pointYs(4) And _pointYs(4) > _pointYs(edge + 1) Then
                                                            GoTo candidate
                                                        End If
                                                    End If
                                                    GoTo nextEdge
candidate:
                                                    '     交点候補
                                                    crossXs(crossCount) = CDbl(_pointXs(4))
                                                    crossYs(crossCount) = CDbl(_pointYs(4))
                                                    crossCount = crossCount + 1
                                                    ' Example: triangle (0,0), (1000,0), (0,1000) with
                                                    ' probe (200,200). Edge 0 is horizontal and skipped.
                                                    ' Edge 1 crosses at x = 800 and edge 2 at x = 0, and
                                                    ' 800 > 200 > 0, so the probe is inside.
                                                    If crossCount = 2 Then
                                                        If crossXs(0) <= crossXs(1) And crossXs(0) < testX And testX < crossXs(1) Then
                                                            cornerCodes = cornerCodes & Trim(Str(corner))
                                                            GoTo nextCorner
                                                        ElseIf crossXs(0) > crossXs(1) And crossXs(0) > testX And testX > crossXs(1) Then
                                                            cornerCodes = cornerCodes & Trim(Str(corner))
                                                            GoTo nextCorner
                                                        End If
                                                        ' Two crossings that do not enclose testX end the
                                                        ' test for this triangle, and the remaining rows and
                                                        ' edges of the same shape are not examined.
                                                        GoTo nextShape
                                                    End If
nextEdge:
                                                Next edge
                                            End If
                                        End If
                                    Next lineIndex
nextShape:
                                Next j
                            End If
nextCorner:
                        Next corner

                        ' Checked before an entry is added, so SumiKadoCount can reach 101, which
                        ' row 101 of the array allows. On the next grid point the count is cut
                        ' back to 100, the message box is shown, and all remaining rows and
                        ' columns of this floor are skipped. The 101st entry is then never read.
                        If SharedState.SumiKadoCount > 100 Then
                            SharedState.SumiKadoCount = 100
                            MessageBox.Show(Messages.oju(), Messages.ojv(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo countDone
                        End If

                        ' Exactly one covered quadrant marks an outer corner, and exactly three
                        ' mark an inner one. Zero, two or four covered quadrants mean an open
                        ' area, a straight edge or the interior, and these are not recorded.
                        If Len(cornerCodes) = 1 Or Len(cornerCodes) = 3 Then
                            SharedState.SumiKadoCount = SharedState.SumiKadoCount + 1
                            ' Entry layout: column 0 holds X, column 1 holds Y, column 2 holds the
                            ' number of covered quadrants, and columns 3 onward hold the quadrant
                            ' digits in ascending order.
                            SharedState.SumiKadoData(SharedState.SumiKadoCount, 0) = _cornerX
                            SharedState.SumiKadoData(SharedState.SumiKadoCount, 1) = _filterValue
                            SharedState.SumiKadoData(SharedState.SumiKadoCount, 2) = Len(cornerCodes)
                            For i = 1 To Len(cornerCodes)
                                ' Mid returns each digit as a one-character string, so "134"
                                ' stores "1", "3" and "4" in columns 3, 4 and 5.
                                SharedState.SumiKadoData(SharedState.SumiKadoCount, i + 2) = Mid(cornerCodes, i, 1)
                            Next i
                        End If

                    Next rowX

                Next rowY
countDone:
                ' Verification pass: every stored corner is checked against this floor's type-4
                ' lines. hasX is set by a line that leaves the corner mainly along X, and hasY by
                ' a line that leaves it mainly along Y.
                If SharedState.SumiKadoCount > 0 Then
                    For i = 1 To SharedState.SumiKadoCount
                        ' Reset for every corner, so a line found for one corner never counts
                        ' toward the next.
                        hasX = 0
                        hasY = 0
                        ' For a one-quadrant corner the direction in which the line leaves is not
                        ' checked. Any qualifying line that ends at the corner counts.
                        If SharedState.SumiKadoData(i, 2) = 1 Then
                            For lineIndex = 1 To SharedState.LineCount
                                If SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 4 Then
                                    ' A horizontal line at the corner's Y with an end at the
                                    ' corner's X sets hasX. Its X difference is passed to the Math
                                    ' member named by Messages.idw(), and the result must be at
                                    ' least 900.
                                    If SharedState.CadData(lineIndex, 2) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Then
                                        If hasX = 0 And (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3)) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) >= 900 Then
                                            hasX = 1
                                        End If
                                    ElseIf SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) Then
                                        If hasX = 0 And (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3)) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) > NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                            hasX = 1
                                        End If
                                    End If
                                    ' The Y counterpart: a vertical line at the corner's X, or a
                                    ' sloped line whose Y difference measures larger, sets hasY
                                    ' under the same 900 rules.
                                    If SharedState.CadData(lineIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Then
                                        If hasY = 0 And (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4)) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) >= 900 Then
                                            hasY = 1
                                        End If
                                    ElseIf SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) Then
                                        If hasY = 0 And (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4)) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                            hasY = 1
                                        End If
                                    End If
                                    If hasX = 1 And hasY = 1 Then
                                        GoTo cornerChecked
                                    End If
                                End If
                            Next lineIndex
                        ElseIf SharedState.SumiKadoData(i, 2) = 3 Then
                            ' Defaults to 4 when none of the checks below match.
                            rightAngleType = 4

                            ' The digits are stored in ascending order, so the first position that
                            ' breaks the sequence names the missing quadrant. "234" gives 1, "134"
                            ' gives 2, "124" gives 3, and "123" falls through to 4.
                            For j = 3 To 5
                                If j = 3 And SharedState.SumiKadoData(i, j) = 2 Then
                                    rightAngleType = 1
                                    Exit For
                                ElseIf j = 4 And SharedState.SumiKadoData(i, j) = 3 Then
                                    rightAngleType = 2
                                    Exit For
                                ElseIf j = 5 And SharedState.SumiKadoData(i, j) = 4 Then
                                    rightAngleType = 3
                                    Exit For
                                End If
                            Next j

                            ' Missing quadrant 1 (left-below): the line counting for X must run
                            ' from the corner toward smaller X, and the line counting for Y toward
                            ' smaller Y. In both cases the corner coordinate must exceed the
                            ' line's other end.
                            If rightAngleType = 1 Then
                                For lineIndex = 1 To SharedState.LineCount
                                    If SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 4 Then
                                        If SharedState.CadData(lineIndex, 2) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasX = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) > NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasX = 1
                                            End If
                                        End If
                                        If SharedState.CadData(lineIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasY = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasY = 1
                                            End If
                                        End If
                                        If hasX = 1 And hasY = 1 Then
                                            GoTo cornerChecked
                                        End If
                                    End If
                                Next lineIndex
                            ElseIf rightAngleType = 2 Then
                                ' Missing quadrant 2 (left-above): X lines must still run toward
                                ' smaller X, but Y lines must run toward larger Y, so the
                                ' comparison on the line's Y ends is reversed.
                                For lineIndex = 1 To SharedState.LineCount
                                    If SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 4 Then
                                        If SharedState.CadData(lineIndex, 2) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasX = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) > SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) > NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasX = 1
                                            End If
                                        End If
                                        If SharedState.CadData(lineIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasY = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasY = 1
                                            End If
                                        End If
                                        If hasX = 1 And hasY = 1 Then
                                            GoTo cornerChecked
                                        End If
                                    End If
                                Next lineIndex
                            ElseIf rightAngleType = 3 Then
                                ' Missing quadrant 3 (right-above): X lines must run toward larger
                                ' X and Y lines toward larger Y. Both comparisons are the reverse
                                ' of the type-1 case.
                                For lineIndex = 1 To SharedState.LineCount
                                    If SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 4 Then
                                        If SharedState.CadData(lineIndex, 2) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasX = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) > NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasX = 1
                                            End If
                                        End If
                                        If SharedState.CadData(lineIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasY = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) < SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasY = 1
                                            End If
                                        End If
                                        If hasX = 1 And hasY = 1 Then
                                            GoTo cornerChecked
                                        End If
                                    End If
                                Next lineIndex
                            ElseIf rightAngleType = 4 Then
                                ' Missing quadrant 4 (right-below): X lines must run toward larger
                                ' X and Y lines toward smaller Y.
                                For lineIndex = 1 To SharedState.LineCount
                                    If SharedState.CadData(lineIndex, 8) = _filterId And SharedState.CadData(lineIndex, 0) = 4 Then
                                        If SharedState.CadData(lineIndex, 2) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasX = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) Or SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) Then
                                            If hasX = 0 And ((SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 3)) Or (SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) < SharedState.CadData(lineIndex, 1))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) > NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasX = 1
                                            End If
                                        End If
                                        If SharedState.CadData(lineIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) >= 900 Then
                                                hasY = 1
                                            End If
                                        ElseIf SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 1) Or SharedState.SumiKadoData(i, 0) = SharedState.CadData(lineIndex, 3) Then
                                            If hasY = 0 And ((SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 2) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 4)) Or (SharedState.SumiKadoData(i, 1) = SharedState.CadData(lineIndex, 4) And SharedState.SumiKadoData(i, 1) > SharedState.CadData(lineIndex, 2))) And NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)}, Nothing, Nothing, Nothing) < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)}, Nothing, Nothing, Nothing) And Math.Sqrt((SharedState.CadData(lineIndex, 1) - SharedState.CadData(lineIndex, 3)) ^ 2 + (SharedState.CadData(lineIndex, 2) - SharedState.CadData(lineIndex, 4)) ^ 2) >= 900 Then
                                                hasY = 1
                                            End If
                                        End If
                                        If hasX = 1 And hasY = 1 Then
                                            GoTo cornerChecked
                                        End If
                                    End If
                                Next lineIndex
                            End If
                        End If
                        ' Tally per floor: a corner with lines on both edges adds nothing. Being
                        ' indexed by _filterId, the tallies stay separate for each floor even
                        ' though SumiKadoData is rebuilt each time.
                        If hasX = 1 And hasY = 1 Then
                        ElseIf hasX = 0 And hasY = 0 Then
                            ' No qualifying line on either edge of the corner.
                            SharedState.SumiKadoKasyo0(_filterId) = SharedState.SumiKadoKasyo0(_filterId) + 1
                        ElseIf hasX = 1 Or hasY = 1 Then
                            ' A qualifying line on exactly one edge of the corner.
                            SharedState.SumiKadoKasyo1(_filterId) = SharedState.SumiKadoKasyo1(_filterId) + 1
                        End If
cornerChecked:
                    Next i
                End If

                ' Kaidate 0 stops after floor 1.
                If SharedState.Kaidate = 0 Then
                    Exit Sub
                End If

                ' Kaidate 1 stops after floor 2. Any other value lets all three floors run.
                If SharedState.Kaidate = 1 And _filterId = 2 Then
                    Exit Sub
                End If

            Next floorIndex

        End Sub
    End Class
End Namespace
