Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills each floor area group of the storey being shown (Kaisu) with a pale brush. For every
    ''' group number from 1 to YukaGoseiCount it gathers that group's vertex records in the order
    ''' they appear in CadData. It fills the outline they form only when there are 3 to 30 vertices;
    ''' groups with fewer or more are left unfilled.
    ''' </summary>
    Private Sub FillFloorRigidityAreas()
        ' Row 0 and column 0 are never used: vertices go to rows 1..30, and x and y go to columns
        ' 1 and 2. The array is untyped, so each element is an Object and the Point conversions
        ' below are late-bound. It is not cleared between groups. Only rows 1..n are read, and all
        ' of them are rewritten for the current group, so values left from an earlier, larger
        ' group are never used.
        Dim t(30, 4)
        ' i walks the group numbers and j the CadData rows. n counts the current group's vertices
        ' and also names the t row the next vertex goes into. m picks the x or the y column.
        Dim i As Integer, j As Integer, n As Integer, m As Integer
        ' One brush is shared by every fill. It is disposed on both ways out: the early exit below
        ' and the end of the method.
        Dim sb As SolidBrush
        ' These points only give sp a starting value and are never filled. FillPolygon is reached
        ' only when n is 3 to 30, and every such branch replaces sp first.
        Dim p1 As New Point(-3000, -3000), p2 As New Point(-1000, -3000), p3 As New Point(-2500, -500)
        ' pts is declared as Point(), so every ReDim below keeps Point elements and FillPolygon
        ' takes its integer-coordinate overload for sp.
        Dim pts() As Point = {p1, p2, p3}
        ' Here sp and pts refer to the same array. After each ReDim below they differ until that
        ' branch's sp = pts line joins them again.
        Dim sp() As Point = pts
        ' RGB puts red in the low byte, which is the OLE colour order FromOle reads, so the brush
        ' gets red 245, green 255, blue 255.
        sb = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))

        ' With no lines or no groups there is nothing to fill.
        If StructuralCalc.SharedState.LineCount <= 0 Or StructuralCalc.SharedState.YukaGoseiCount <= 0 Then
            ' Disposing before leaving releases the brush even on the path where nothing is drawn.
            sb.Dispose()
            ' Nothing is drawn to _graphics on this path. For example, a drawing with lines but
            ' YukaGoseiCount = 0 ends here.
            Exit Sub
        End If
        ' Group numbers are expected to run from 1 to YukaGoseiCount. A record whose column 9
        ' holds a number outside that range is never filled.
        For i = 1 To StructuralCalc.SharedState.YukaGoseiCount
            ' The vertex count starts again for each group; it decides the polygon size below.
            n = 0
            ' CadData is scanned in full once per group, so the work is YukaGoseiCount times
            ' LineCount row tests: 5 groups and 2000 rows make 10000. Row 0 is never read. The
            ' cost does not depend on how many vertices a group has.
            For j = 1 To StructuralCalc.SharedState.LineCount
                ' A record counts as a vertex of group i only when all three match: column 9 holds
                ' the group number, column 8 holds the storey being shown, and column 0 holds the
                ' record kind 13. Records of other storeys are skipped even when they carry the
                ' same group number.
                If StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(j, 0) = 13 Then
                    ' A group's rows are taken in the order they sit in CadData. The first match
                    ' goes to t(1, ...), the second to t(2, ...), and so on.
                    n = n + 1
                    ' t has room for 30 vertices. On the 31st match the loop jumps straight to the
                    ' next group. A group of 31 or more vertices is therefore not filled at all,
                    ' rather than filled with its first 30.
                    If n = 31 Then
                        ' contFor sits just before Next i, so this jump abandons the row scan and
                        ' the fill but still moves on to group i + 1. Later rows of the skipped
                        ' group are not even read. It also means n never passes 30 when the size
                        ' test below runs, so the branches for 3 to 30 cover every group that
                        ' reaches them.
                        GoTo contFor
                    End If
                    ' Columns 1 and 2 of the record hold x and y, which are kept in t(n, 1) and
                    ' t(n, 2).
                    For m = 1 To 2
                        ' Val reads the leading number of the stored value and gives 0 when there
                        ' is none. Int then rounds down towards negative infinity, so 12.7 becomes
                        ' 12 and -12.3 becomes -13. Because the result is already whole, the later
                        ' conversion to Integer does not round again. A value beyond the Integer
                        ' range throws OverflowException at that conversion.
                        t(n, m) = Int(Val(StructuralCalc.SharedState.CadData(j, m)))
                    Next m
                End If
            Next j
            ' Fewer than three vertices cannot enclose an area, so such groups, including those
            ' with no matching record, are skipped.
            If n >= 3 Then
                ' Each branch sizes pts to exactly n points and copies t rows 1..n into pts 0..n-1
                ' in order. For example, n = 4 gives pts(0)..pts(3) from t(1)..t(4). FillPolygon
                ' uses the whole array, so a longer array would add (0, 0) corners to the outline.
                If n = 3 Then
                    ' ReDim without Preserve creates a new array; sp keeps the previous one until
                    ' it is reassigned below.
                    ReDim pts(2)
                    ' x comes from t(row, 1) and y from t(row, 2). A vertex stored as 120.8 and
                    ' 40.2 becomes Point(120, 40).
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    ' Corners are joined in CadData row order, not sorted. Three rows holding
                    ' (0,0), (10,10) and (10,0) give the same triangle in any order, but with four
                    ' or more corners the order decides the shape.
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    ' t holds Double values at this point, since Int of a Double returns a Double.
                    ' The change to Integer happens only as each Point is built.
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    ' sp has to be set to the new array because it is what FillPolygon fills.
                    sp = pts
                ElseIf n = 4 Then
                    ' ReDim pts(3) gives indexes 0 to 3. In every branch the upper bound is n - 1.
                    ' The new slots start as (0, 0) until the lines below fill all of them.
                    ReDim pts(3)
                    ' Four rows stored as (0,0), (500,0), (500,300), (0,300) fill a 500 by 300
                    ' rectangle. Listed as (0,0), (500,300), (500,0), (0,300), the edges cross and
                    ' fill two triangles that meet at (250,150).
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    ' Without this line sp would still refer to the previous group's array, or to
                    ' the starting triangle for the first group, and that old outline would be
                    ' filled again.
                    sp = pts
                ElseIf n = 5 Then
                    ' If the five rows trace a star, with each corner joined to the second one
                    ' after it, the inner pentagon is wound twice. Winding mode fills it along
                    ' with the points of the star.
                    ReDim pts(4)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    sp = pts
                ElseIf n = 6 Then
                    ' Five corners with the first corner stored again as a sixth row land here
                    ' with n = 6. The repeat adds a zero-length edge, and the painted area is the
                    ' same pentagon.
                    ReDim pts(5)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    sp = pts
                ElseIf n = 7 Then
                    ' n counts rows, not real corners. The rows (0,0), (300,0), (600,0),
                    ' (600,300), (300,300), (300,600), (0,600) make seven vertices. They outline
                    ' an L shape with six corners, because (300,0) lies on the straight bottom
                    ' edge.
                    ReDim pts(6)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    sp = pts
                ElseIf n = 8 Then
                    ' Only rows of the storey being shown count. If storeys 1 and 2 each hold four
                    ' rows of group 3, Kaisu = 1 gives n = 4 for that group, not 8.
                    ReDim pts(7)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    sp = pts
                ElseIf n = 9 Then
                    ' Each coordinate is rounded down on its own. Two groups that share an edge
                    ' stored at x = 99.9 both place it at 99, because the same value always rounds
                    ' the same way.
                    ReDim pts(8)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    sp = pts
                ElseIf n = 10 Then
                    ' Each test matches one exact n, so only one branch runs for a group. Here the
                    ' last slot, pts(9), takes t(10).
                    ReDim pts(9)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    sp = pts
                ElseIf n = 11 Then
                    ' Val gives 0 for a blank coordinate. A row whose x is blank puts that corner
                    ' at x = 0, and the outline reaches out to that line.
                    ReDim pts(10)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    sp = pts
                ElseIf n = 12 Then
                    ' Groups are filled in group-number order with the same colour. Where two
                    ' groups overlap, the result looks like one fill with no edge between them.
                    ReDim pts(11)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    sp = pts
                ElseIf n = 13 Then
                    ' FillPolygon paints only the interior. This method draws no border around the
                    ' area.
                    ReDim pts(12)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    sp = pts
                ElseIf n = 14 Then
                    ' FromOle gives a fully opaque colour. Each fill covers whatever was already
                    ' drawn beneath it in _graphics.
                    ReDim pts(13)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    sp = pts
                ElseIf n = 15 Then
                    ' A group number with no matching rows gets n = 0 and is skipped, but later
                    ' groups are still filled. With rows for groups 1 and 3 only, groups 1 and 3
                    ' are painted and 2 is left alone.
                    ReDim pts(14)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    sp = pts
                ElseIf n = 16 Then
                    ' Each group gets a new array from its ReDim, even when two groups in a row
                    ' both have 16 corners. The previous group's points are not reused.
                    ReDim pts(15)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    sp = pts
                ElseIf n = 17 Then
                    ' Edges between corners are straight lines. A curved outline can only be
                    ' followed by storing more corner rows, and all of them count toward the
                    ' 30-row limit.
                    ReDim pts(16)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    sp = pts
                ElseIf n = 18 Then
                    ReDim pts(17)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    sp = pts
                ElseIf n = 19 Then
                    ' Rows of a kind other than 13 never raise n. Nineteen kind-13 rows plus five
                    ' rows of other kinds carrying the same group and storey still land in this
                    ' branch.
                    ReDim pts(18)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    sp = pts
                ElseIf n = 20 Then
                    ReDim pts(19)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    sp = pts
                ElseIf n = 21 Then
                    ReDim pts(20)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    sp = pts
                ElseIf n = 22 Then
                    ReDim pts(21)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    sp = pts
                ElseIf n = 23 Then
                    ReDim pts(22)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    sp = pts
                ElseIf n = 24 Then
                    ReDim pts(23)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    sp = pts
                ElseIf n = 25 Then
                    ' The scan cost is the same for every group size. A 25-corner group takes as
                    ' many LineCount row tests as a 3-corner one.
                    ReDim pts(24)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    sp = pts
                ElseIf n = 26 Then
                    ReDim pts(25)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    pts(25) = New Point(t(26, 1), t(26, 2))
                    sp = pts
                ElseIf n = 27 Then
                    ReDim pts(26)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    pts(25) = New Point(t(26, 1), t(26, 2))
                    pts(26) = New Point(t(27, 1), t(27, 2))
                    sp = pts
                ElseIf n = 28 Then
                    ReDim pts(27)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    pts(25) = New Point(t(26, 1), t(26, 2))
                    pts(26) = New Point(t(27, 1), t(27, 2))
                    pts(27) = New Point(t(28, 1), t(28, 2))
                    sp = pts
                ElseIf n = 29 Then
                    ' One more matching row would bring this group to 30, and it would still be
                    ' filled. Two more would reach 31, and the group would be skipped entirely.
                    ReDim pts(28)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    pts(25) = New Point(t(26, 1), t(26, 2))
                    pts(26) = New Point(t(27, 1), t(27, 2))
                    pts(27) = New Point(t(28, 1), t(28, 2))
                    pts(28) = New Point(t(29, 1), t(29, 2))
                    sp = pts
                ElseIf n = 30 Then
                    ' Three limits must agree: the row bound of t (30), the n = 31 jump, and this
                    ' last branch for n = 30. Raising the limit means raising all three together.
                    ReDim pts(29)
                    pts(0) = New Point(t(1, 1), t(1, 2))
                    pts(1) = New Point(t(2, 1), t(2, 2))
                    pts(2) = New Point(t(3, 1), t(3, 2))
                    pts(3) = New Point(t(4, 1), t(4, 2))
                    pts(4) = New Point(t(5, 1), t(5, 2))
                    pts(5) = New Point(t(6, 1), t(6, 2))
                    pts(6) = New Point(t(7, 1), t(7, 2))
                    pts(7) = New Point(t(8, 1), t(8, 2))
                    pts(8) = New Point(t(9, 1), t(9, 2))
                    pts(9) = New Point(t(10, 1), t(10, 2))
                    pts(10) = New Point(t(11, 1), t(11, 2))
                    pts(11) = New Point(t(12, 1), t(12, 2))
                    pts(12) = New Point(t(13, 1), t(13, 2))
                    pts(13) = New Point(t(14, 1), t(14, 2))
                    pts(14) = New Point(t(15, 1), t(15, 2))
                    pts(15) = New Point(t(16, 1), t(16, 2))
                    pts(16) = New Point(t(17, 1), t(17, 2))
                    pts(17) = New Point(t(18, 1), t(18, 2))
                    pts(18) = New Point(t(19, 1), t(19, 2))
                    pts(19) = New Point(t(20, 1), t(20, 2))
                    pts(20) = New Point(t(21, 1), t(21, 2))
                    pts(21) = New Point(t(22, 1), t(22, 2))
                    pts(22) = New Point(t(23, 1), t(23, 2))
                    pts(23) = New Point(t(24, 1), t(24, 2))
                    pts(24) = New Point(t(25, 1), t(25, 2))
                    pts(25) = New Point(t(26, 1), t(26, 2))
                    pts(26) = New Point(t(27, 1), t(27, 2))
                    pts(27) = New Point(t(28, 1), t(28, 2))
                    pts(28) = New Point(t(29, 1), t(29, 2))
                    pts(29) = New Point(t(30, 1), t(30, 2))
                    ' Every branch ends with sp referring to an array of exactly n points. That
                    ' array is the only input from the branches that the fill below depends on.
                    sp = pts
                End If

                ' Winding mode also fills areas that the outline goes around more than once, where
                ' Alternate mode would leave holes. The outline is closed from the last vertex
                ' back to the first, so the first vertex need not be repeated in the data.
                _graphics.FillPolygon(sb, sp, System.Drawing.Drawing2D.FillMode.Winding)

            End If
' Jump target for groups with more than 30 vertices; every other group also reaches it at the end
' of its pass.
contFor:
        Next i
        ' The brush is disposed once, after all groups are filled. Only the brush is released
        ' here; _graphics is left open for the caller.
        sb.Dispose()
    End Sub
End Class
End Namespace
