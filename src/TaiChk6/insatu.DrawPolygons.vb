Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills each floor-composite group of the current section as one polygon on g. Vertices come
    ''' from CadData rows selected by group number, section and row type, taken in row order, with
    ''' at most 30 per group. The brush depends on the colour-printing check box. g is only drawn
    ''' on, and its lifetime is left to the caller.
    ''' </summary>
    Private Sub DrawPolygons(ByVal g As System.Drawing.Graphics)
        ' at is declared without a type, so its elements are Object and the Point constructors
        ' below rely on implicit conversion to Integer. A coordinate outside the Integer range
        ' raises an overflow when its Point is built. Rows 1 to 30 hold one vertex each, with x in
        ' column 1 and y in column 2. Rows are not cleared between groups, but only rows 1 to k of
        ' the current group are ever read.
        Dim at(30, 4)
        ' i walks CadData rows from 1 to LineCount, so row 0 of CadData is never read. j is the
        ' group number, k is both the vertex count and the row index into at, and l is the CadData
        ' column being copied.
        Dim i, j, k, l As Integer
        ' The brush starts as Nothing and is assigned twice before any fill. The instance that
        ' reaches FillPolygon is the one chosen by the colour check box, and it is released at the
        ' end of the method.
        Dim msbrush As System.Drawing.SolidBrush
        ' Holds the vertex array handed to FillPolygon. It is replaced rather than resized for
        ' each group that gets drawn, so its length follows that group's vertex count.
        Dim amypoint As Point()

        ' This first array, three points at negative coordinates, never reaches FillPolygon. A
        ' fill only happens when k is 3 to 30, and each of those values has a branch that assigns
        ' a new array first.
        amypoint = New Point(2) {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        ' These locals are positional slots. p1 to p10 hold vertices 1 to 10. pbkn, pwht, pse, ps,
        ' pe, pw, pws and pes hold vertices 11 to 18 in that order. p19 to p30 hold vertices 19 to
        ' 30.
        Dim pbkn As Point
        ' Like every named slot, pwht is written in each branch whose k reaches its position (12
        ' or more) before the array is built. A value left over from an earlier, larger group is
        ' therefore never read.
        Dim pwht As Point
        Dim pse As Point
        Dim ps As Point
        Dim pe As Point
        Dim pw As Point
        Dim pws As Point
        Dim pes As Point
        ' p1 to p3 are set in every branch, because the smallest polygon that is filled has three
        ' vertices.
        Dim p1 As Point
        Dim p2 As Point
        Dim p3 As Point
        Dim p4 As Point
        Dim p5 As Point
        Dim p6 As Point
        Dim p7 As Point
        Dim p8 As Point
        Dim p9 As Point
        ' p10 is the last numbered slot before the run of named slots that hold vertices 11 to 18.
        Dim p10 As Point
        ' p19 resumes numbered names at vertex 19, so from here up to p30 each slot's name matches
        ' its vertex position again.
        Dim p19 As Point
        Dim p20 As Point
        Dim p21 As Point
        Dim p22 As Point
        Dim p23 As Point
        Dim p24 As Point
        Dim p25 As Point
        Dim p26 As Point
        Dim p27 As Point
        Dim p28 As Point
        Dim p29 As Point
        ' p30 is the last slot. It lines up with the top row index of at and with the k = 30
        ' branch, so an outline needs all three to grow together to take more vertices.
        Dim p30 As Point

        ' RGB packs red into the low byte, which is the layout FromOle expects. RGB(245, 255, 255)
        ' is 245 + 255 × 256 + 255 × 65536 = 16777205, and it comes back as red 245, green 255,
        ' blue 255, a near-white cyan tint.
        msbrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        ' Both brushes are fully opaque, so the fill hides anything already drawn inside the
        ' polygon. Lines or text that must stay visible over it have to be drawn after this method
        ' runs. The white brush still paints over earlier content; choosing it does not skip the
        ' fill.
        msbrush.Dispose()
        ' The choice is made once per call, so every group filled on this page gets the same
        ' brush.
        If Checkカラー印刷.Checked = True Then
            ' This is the same RGB(245, 255, 255) tint described above, so colour prints get a
            ' faint fill behind the drawing.
            msbrush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        Else
            ' Without colour printing the fill is plain white. Color.White is only a colour value
            ' and this SolidBrush is a new object, so disposing it at the end leaves the shared
            ' Brushes.White untouched.
            msbrush = New System.Drawing.SolidBrush(Color.White)
        End If

        ' Nothing is drawn unless the data holds at least one line and at least one group. And
        ' evaluates both sides, which does no harm here because neither side has an effect.
        If SharedState.LineCount > 0 And SharedState.YukaGoseiCount > 0 Then
            ' Group numbers run from 1 to YukaGoseiCount. A number with no matching rows in this
            ' section simply draws nothing.
            For j = 1 To SharedState.YukaGoseiCount
                ' k counts the vertices found for group j. It must start from zero for each group
                ' so that one group's corners never carry into the next.
                k = 0
                ' The whole of CadData is scanned once for every group, so the rows of a group
                ' need not be adjacent to one another.
                For i = 1 To SharedState.LineCount
                    ' A row belongs to the current polygon only when all three tests hold: column
                    ' 9 equals the group number j, column 8 equals _sectionIndex, and column 0
                    ' equals 13. Matching rows become vertices in the order they appear in
                    ' CadData. The drawing data must therefore list each outline's corners in
                    ' sequence around the shape, and reordering those rows changes the shape that
                    ' is filled.
                    If SharedState.CadData(i, 9) = j And SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 13 Then
                        ' k also serves as the row index into at, so vertex 1 goes to row 1 and
                        ' row 0 stays unused. For example, if CadData rows 4, 9 and 12 are the
                        ' only matches for group 2, they become vertices 1, 2 and 3 in that order,
                        ' and the triangle branch below fills them.
                        k = k + 1
                        ' The check runs before the vertex is stored because at only has rows 0 to
                        ' 30, so storing a 31st vertex would go out of range. Reaching 31 matching
                        ' rows leaves this group undrawn altogether; it is not cut down to its
                        ' first 30 vertices, and the rest of its rows are not scanned. A group
                        ' with 34 matching rows puts nothing on the page, while one with exactly
                        ' 30 is filled in full.
                        If k = 31 Then
                            ' lebl0 sits inside the For j body just before Next j. The jump
                            ' therefore leaves the For i loop early and moves on to the next
                            ' group, and k is reset at the top of that group. The at rows already
                            ' written for this group are left for the next group to overwrite.
                            GoTo lebl0
                        End If
                        ' Only CadData columns 1 and 2 are copied, and each lands in the same
                        ' column index of at.
                        For l = 1 To 2
                            ' Columns 1 and 2 of the matching row give the x and y of vertex k.
                            ' Val reads the leading number from the value's text and gives 0 when
                            ' there is none, so an unreadable cell puts the vertex at 0 on that
                            ' axis instead of failing. Int rounds toward negative infinity, not
                            ' toward zero: 12.7 becomes 12 and -2.5 becomes -3. The values reach
                            ' FillPolygon with no scaling in this method, so they must already be
                            ' in the coordinate units of g.
                            at(k, l) = Int(Val(SharedState.CadData(i, l)))
                        Next l
                    End If
                Next i
                ' Groups with fewer than three matching rows, including none at all, are skipped,
                ' since they enclose no area.
                If k > 2 Then
                    ' Every branch from 3 to 30 produces an array of exactly k points holding rows
                    ' 1 to k of at in order. So amypoint's length always equals the vertex count
                    ' when it is filled. The limit of 30 is shared by the size of at, the k = 31
                    ' check and the last branch here, and the three must agree.
                    If k = 3 Then
                        ' Each coordinate comes from at as an Object holding the Double that Int
                        ' returned. It is already a whole number, so the conversion to Integer
                        ' keeps its value. For example, a row whose columns read "150.9" and "80"
                        ' gives at values 150 and 80, so p1 becomes (150, 80).
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        ' The array literal makes a new Point array of length 3. Point is a
                        ' structure, so the array holds copies of the values, and reassigning p1
                        ' to p3 for a later group does not alter an array already filled.
                        amypoint = {p1, p2, p3}
                    ElseIf k = 4 Then
                        ' Four matching rows, such as the corners of a rectangular floor area,
                        ' take this branch. If the rows list the corners diagonally instead of in
                        ' sequence around the shape, FillPolygon fills a crossed bow-tie rather
                        ' than the rectangle.
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        ' The list order p1 to p4 is the vertex order. Swapping two names here
                        ' changes the outline in the same way as reordering the CadData rows
                        ' would.
                        amypoint = {p1, p2, p3, p4}
                    ElseIf k = 5 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        amypoint = {p1, p2, p3, p4, p5}
                    ElseIf k = 6 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6}
                    ElseIf k = 7 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7}
                    ElseIf k = 8 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8}
                    ElseIf k = 9 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9}
                    ElseIf k = 10 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        ' Ten vertices use only the numbered slots p1 to p10, and the next branch
                        ' is the first one that needs a named slot.
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10}
                    ElseIf k = 11 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        ' pbkn receives vertex 11 here and in every larger branch. FillPolygon
                        ' cares only about its position in the list, which is eleventh.
                        pbkn = New Point(at(11, 1), at(11, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn}
                    ElseIf k = 12 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        ' pwht is vertex 12 and follows pbkn in the list. Every branch that uses
                        ' the named slots keeps them in the order pbkn, pwht, pse, ps, pe, pw,
                        ' pws, pes.
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht}
                    ElseIf k = 13 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse}
                    ElseIf k = 14 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ' ps takes vertex 14. The names do not follow vertex numbers, so a change
                        ' here must be checked against row 14 of at rather than against the name.
                        ps = New Point(at(14, 1), at(14, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps}
                    ElseIf k = 15 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe}
                    ElseIf k = 16 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw}
                    ElseIf k = 17 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws}
                    ElseIf k = 18 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        ' pes is vertex 18, the last of the named slots. From vertex 19 on, the
                        ' slot names are numbered again.
                        pes = New Point(at(18, 1), at(18, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes}
                    ElseIf k = 19 Then
                        ' The branches from 19 to 30 each repeat the same lines for vertices 1 to
                        ' 18 before adding their numbered tail. A change to how one vertex is
                        ' built must therefore be made in every branch that contains it.
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        ' From this branch on, the list mixes named and numbered slots. p19 sits
                        ' in position 19, so from here on its name and position agree again.
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19}
                    ElseIf k = 20 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20}
                    ElseIf k = 21 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21}
                    ElseIf k = 22 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22}
                    ElseIf k = 23 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23}
                    ElseIf k = 24 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24}
                    ElseIf k = 25 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25}
                    ElseIf k = 26 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        p26 = New Point(at(26, 1), at(26, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25, p26}
                    ElseIf k = 27 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        p26 = New Point(at(26, 1), at(26, 2))
                        p27 = New Point(at(27, 1), at(27, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25, p26, p27}
                    ElseIf k = 28 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        p26 = New Point(at(26, 1), at(26, 2))
                        p27 = New Point(at(27, 1), at(27, 2))
                        p28 = New Point(at(28, 1), at(28, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28}
                    ElseIf k = 29 Then
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        p26 = New Point(at(26, 1), at(26, 2))
                        p27 = New Point(at(27, 1), at(27, 2))
                        p28 = New Point(at(28, 1), at(28, 2))
                        p29 = New Point(at(29, 1), at(29, 2))
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29}
                    ElseIf k = 30 Then
                        ' This is the largest outline filled in full. All 30 rows of at are read,
                        ' which is every vertex that can be stored before the k = 31 check stops
                        ' the scan.
                        p1 = New Point(at(1, 1), at(1, 2))
                        p2 = New Point(at(2, 1), at(2, 2))
                        p3 = New Point(at(3, 1), at(3, 2))
                        p4 = New Point(at(4, 1), at(4, 2))
                        p5 = New Point(at(5, 1), at(5, 2))
                        p6 = New Point(at(6, 1), at(6, 2))
                        p7 = New Point(at(7, 1), at(7, 2))
                        p8 = New Point(at(8, 1), at(8, 2))
                        p9 = New Point(at(9, 1), at(9, 2))
                        p10 = New Point(at(10, 1), at(10, 2))
                        pbkn = New Point(at(11, 1), at(11, 2))
                        pwht = New Point(at(12, 1), at(12, 2))
                        pse = New Point(at(13, 1), at(13, 2))
                        ps = New Point(at(14, 1), at(14, 2))
                        pe = New Point(at(15, 1), at(15, 2))
                        pw = New Point(at(16, 1), at(16, 2))
                        pws = New Point(at(17, 1), at(17, 2))
                        pes = New Point(at(18, 1), at(18, 2))
                        p19 = New Point(at(19, 1), at(19, 2))
                        p20 = New Point(at(20, 1), at(20, 2))
                        p21 = New Point(at(21, 1), at(21, 2))
                        p22 = New Point(at(22, 1), at(22, 2))
                        p23 = New Point(at(23, 1), at(23, 2))
                        p24 = New Point(at(24, 1), at(24, 2))
                        p25 = New Point(at(25, 1), at(25, 2))
                        p26 = New Point(at(26, 1), at(26, 2))
                        p27 = New Point(at(27, 1), at(27, 2))
                        p28 = New Point(at(28, 1), at(28, 2))
                        p29 = New Point(at(29, 1), at(29, 2))
                        p30 = New Point(at(30, 1), at(30, 2))
                        ' The 30-element list is the longest array this method builds. Each name
                        ' appears once and in vertex order, so the array equals rows 1 to 30 of
                        ' at.
                        amypoint = {p1, p2, p3, p4, p5, p6, p7, p8, p9, p10, pbkn, pwht, pse, ps, pe, pw, pws, pes, p19, p20, p21, p22, p23, p24, p25, p26, p27, p28, p29, p30}
                    End If
                    ' FillPolygon closes the outline from the last vertex back to the first, so
                    ' the rows need not repeat the starting corner. Winding mode fills every area
                    ' the outline encloses, including the overlaps of a self-crossing outline,
                    ' where Alternate would leave those overlaps empty. Only the interior is
                    ' painted and no border is drawn. Groups are filled in ascending order of j,
                    ' all with the same brush.
                    g.FillPolygon(msbrush, amypoint, System.Drawing.Drawing2D.FillMode.Winding)
                End If
' This label is reached both after a normal fill and by the jump from an overlong group. Either
' way, the loop moves on to the next group number.
lebl0:
            Next j
        End If
        ' Only the brush chosen by the check box is left to release here. This line is reached
        ' whether or not any group was drawn, including when LineCount or YukaGoseiCount is zero
        ' and the loops never run.
        msbrush.Dispose()
    End Sub
End Class
End Namespace
