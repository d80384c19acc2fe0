' Tests whether the shape being drawn or edited on the form would overlap an existing shape on the
' same floor, and reports the result only through SharedState.FloorDuplicatePresent. The method
' first builds the new shape's outline in form fields: FirstX..FourthY for rectangles and
' four-corner shapes, PointXs/PointYs for three-point shapes, and CenterX/CenterY for an interior
' point. WorkMode, WorkStyle and SutiNyurokuData(16)/(17) choose where that outline comes from. It
' then scans SharedState.CadData group by group, compares each group's extent with the outline,
' and returns at the first hit. If nothing is found it runs a fixed chain of further checks, each
' only while the flag is still False.
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Coordinates are cut to one decimal with Fix(v * 10) / 10, which truncates toward zero rather
    ''' than rounding: 12.37 becomes 12.3 and -12.37 becomes -12.3. Derived centers get the same
    ''' cut, so every value compared below has at most one decimal before it meets the integer
    ''' Tolerance.
    ''' </summary>
    Private Sub CheckCadOverlap()

        Dim L As Integer '汎用ｶｳﾝﾀ
        ' Nx1 holds the midpoint of the second and third points of a three-point shape. Because it
        ' is declared Object, its arithmetic is late-bound on the boxed Double.
        Dim Nx1 As Object

        ' Kabes/Kabee and Kabes2/Kabee2 hold the x and y of the third and fourth records of a
        ' group, and are used only in the enclosure tests after the main scan.
        Dim Kabes As Double
        Dim Kabee As Double
        Dim Kabes2 As Double
        Dim Kabee2 As Double

        ' In the main scan these four are the minimum and maximum x and y of an existing group;
        ' the enclosure tests later reuse them as the first and second record points.
        Dim Kabesx As Double
        Dim Kabeex As Double
        Dim Kabesy As Double
        Dim Kabeey As Double

        ' Kosuu counts the matching records seen for the current group, and Koteisu is the group
        ' number being scanned. A group is compared only once Kosuu reaches its last expected
        ' record.
        Dim Kosuu As Integer
        Dim Koteisu As Integer

        ' KosuuMax bounds the main group loop. It starts at 0, so any path below that does not
        ' assign it leaves that loop with no iterations.
        Dim KosuuMax As Integer

        ' Tolerance is the margin, in drawing units, by which a point must clear an edge in the
        ' inset tests. With it at 1, shapes that share or cross an edge by up to one unit are not
        ' reported by those tests.
        Tolerance = 1
        ' Cleared first so that a True left by an earlier call cannot leak into this result or
        ' stop the chain at the end.
        SharedState.FloorDuplicatePresent = False

        ' In WorkMode 0 the outline is rebuilt from the current input; in any other mode the
        ' coordinate fields are used as they stand.
        If WorkMode = 0 Then

            ' Builds a rectangle from two opposite corners, sorted so First is the lower and Third
            ' the higher value on each axis; the later tests rely on FirstX <= ThirdX and FirstY
            ' <= ThirdY. KosuuMax stops one short of Kaku4Count, so the highest-numbered group is
            ' not compared in this style.
            If SharedState.WorkStyle = 3 Then
                KosuuMax = SharedState.Kaku4Count - 1
                If XStart < XEnd Then
                    FirstX = Fix(XStart * 10) / 10
                    ThirdX = Fix(XEnd * 10) / 10
                Else
                    ThirdX = Fix(XStart * 10) / 10
                    FirstX = Fix(XEnd * 10) / 10
                End If

                If YStart < YEnd Then
                    FirstY = Fix(YStart * 10) / 10
                    ThirdY = Fix(YEnd * 10) / 10
                Else
                    ThirdY = Fix(YStart * 10) / 10
                    FirstY = Fix(YEnd * 10) / 10
                End If

                ' Example: FirstX 1.0 and ThirdX 5.0 give Fix(6 * 10 / 2) / 10 = 3.0, while FirstX
                ' 1.0 and ThirdX 4.5 give Fix(27.5) / 10 = 2.7.
                CenterX = Fix((FirstX + ThirdX) * 10 / 2) / 10
                CenterY = Fix((FirstY + ThirdY) * 10 / 2) / 10

            ElseIf SharedState.WorkStyle = 7 Then
                ' Three-point shape: the points already in PointXs/PointYs are truncated in place,
                ' and every group up to Kaku4Count is compared.
                KosuuMax = SharedState.Kaku4Count

                PointXs(0) = Fix(PointXs(0) * 10) / 10
                PointXs(1) = Fix(PointXs(1) * 10) / 10
                PointXs(2) = Fix(PointXs(2) * 10) / 10
                PointYs(0) = Fix(PointYs(0) * 10) / 10
                PointYs(1) = Fix(PointYs(1) * 10) / 10
                PointYs(2) = Fix(PointYs(2) * 10) / 10

                ' Both branches below compute the centroid (x0 + x1 + x2) / 3, reached by moving
                ' the midpoint of points 1 and 2 one third of the way toward point 0. Example: x0
                ' = 0, x1 = 6, x2 = 0 gives Nx1 = 3, and since 0 < 3 the center is 3 - 3 / 3 = 2.
                Nx1 = (PointXs(1) + PointXs(2)) / 2

                If PointXs(0) < Nx1 Then
                    CenterX = Fix((Nx1 - ((Nx1 - PointXs(0)) / 3)) * 10) / 10
                Else
                    CenterX = Fix((Nx1 + ((PointXs(0) - Nx1) / 3)) * 10) / 10
                End If

                Nx1 = (PointYs(1) + PointYs(2)) / 2

                If PointYs(0) < Nx1 Then
                    CenterY = Fix((Nx1 - ((Nx1 - PointYs(0)) / 3)) * 10) / 10
                Else
                    CenterY = Fix((Nx1 + ((PointYs(0) - Nx1) / 3)) * 10) / 10
                End If

            ElseIf SharedState.WorkStyle = 35 Then
                ' Style 35 places a shape relative to ClickX and BaseOffset. SutiNyurokuData(16) =
                ' 0 selects a four-corner shape and 1 to 4 a three-point one. As in style 3, the
                ' highest-numbered group is left out when (16) is 0.
                If SharedState.SutiNyurokuData(16) = 0 Then
                    KosuuMax = SharedState.Kaku4Count - 1

                    ' With (17) nonzero the four corners come from the offsets in
                    ' SutiNyurokuZahyo, in the order First, Second, Third, Fourth. The center uses
                    ' only First and Third, so it is their midpoint and not a centroid of all four
                    ' corners.
                    If SharedState.SutiNyurokuData(17) <> 0 Then

                        ' Val reads the leading number of each stored offset and returns 0 when
                        ' there is none, which would put that corner at ClickX or BaseOffset
                        ' itself.
                        FirstX = Fix((ClickX + Val(SharedState.SutiNyurokuZahyo(0, 0))) * 10) / 10
                        FirstY = Fix((BaseOffset + Val(SharedState.SutiNyurokuZahyo(0, 1))) * 10) / 10

                        SecondX = Fix((ClickX + Val(SharedState.SutiNyurokuZahyo(1, 0))) * 10) / 10
                        SecondY = Fix((BaseOffset + Val(SharedState.SutiNyurokuZahyo(1, 1))) * 10) / 10

                        ThirdX = Fix((ClickX + Val(SharedState.SutiNyurokuZahyo(2, 0))) * 10) / 10
                        ThirdY = Fix((BaseOffset + Val(SharedState.SutiNyurokuZahyo(2, 1))) * 10) / 10

                        FourthX = Fix((ClickX + Val(SharedState.SutiNyurokuZahyo(3, 0))) * 10) / 10
                        FourthY = Fix((BaseOffset + Val(SharedState.SutiNyurokuZahyo(3, 1))) * 10) / 10

                        CenterX = Fix(((FirstX + ThirdX) * 10) / 2) / 10
                        CenterY = Fix(((FirstY + ThirdY) * 10) / 2) / 10

                    Else
                        ' Otherwise the rectangle is spanned by the WWCoord offsets, sorted as in
                        ' style 3 so First is the lower value on each axis.
                        If ClickX + SharedState.WWCoordX1 < ClickX + SharedState.WWCoordX2 Then
                            FirstX = Fix((ClickX + SharedState.WWCoordX1) * 10) / 10
                            ThirdX = Fix((ClickX + SharedState.WWCoordX2) * 10) / 10
                        Else
                            ThirdX = Fix((ClickX + SharedState.WWCoordX1) * 10) / 10
                            FirstX = Fix((ClickX + SharedState.WWCoordX2) * 10) / 10
                        End If

                        If BaseOffset + SharedState.WWCoordY1 < BaseOffset + SharedState.WWCoordY2 Then
                            FirstY = Fix((BaseOffset + SharedState.WWCoordY1) * 10) / 10
                            ThirdY = Fix((BaseOffset + SharedState.WWCoordY2) * 10) / 10
                        Else
                            ThirdY = Fix((BaseOffset + SharedState.WWCoordY1) * 10) / 10
                            FirstY = Fix((BaseOffset + SharedState.WWCoordY2) * 10) / 10
                        End If
                    End If

                    ' Recomputes the center for both branches; for the Zahyo branch it repeats the
                    ' value just set.
                    CenterX = Fix(((FirstX + ThirdX) * 10) / 2) / 10
                    CenterY = Fix(((FirstY + ThirdY) * 10) / 2) / 10

                Else
                    ' Each value 1 to 4 keeps three of the four corners. From SutiNyurokuZahyo, 1
                    ' keeps corners 0, 1, 3; 2 keeps 0, 2, 3; 3 keeps 0, 1, 2; and 4 keeps 1, 2,
                    ' 3. From the WWCoord rectangle, 1 keeps (X1,Y2), (X2,Y2), (X1,Y1). Any other
                    ' value sets no KosuuMax, so no group is scanned.
                    If SharedState.SutiNyurokuData(16) = 1 Then

                        KosuuMax = SharedState.Kaku4Count

                        If SharedState.SutiNyurokuData(17) <> 0 Then

                            PointXs(0) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(0, 0)) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(1, 0)) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(3, 0)) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)) * 10)) / 10

                        Else
                            PointXs(0) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10

                        End If

                    ElseIf SharedState.SutiNyurokuData(16) = 2 Then
                        ' From the WWCoord rectangle this value keeps (X1,Y1), (X2,Y1), (X1,Y2).
                        KosuuMax = SharedState.Kaku4Count

                        If SharedState.SutiNyurokuData(17) <> 0 Then

                            PointXs(0) = Fix((ClickX + SharedState.SutiNyurokuZahyo(0, 0)) * 10) / 10
                            PointXs(1) = Fix((ClickX + SharedState.SutiNyurokuZahyo(2, 0)) * 10) / 10
                            PointXs(2) = Fix((ClickX + SharedState.SutiNyurokuZahyo(3, 0)) * 10) / 10

                            PointYs(0) = Fix((BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)) * 10) / 10
                            PointYs(1) = Fix((BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)) * 10) / 10
                            PointYs(2) = Fix((BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)) * 10) / 10

                        Else
                            PointXs(0) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10

                        End If

                    ElseIf SharedState.SutiNyurokuData(16) = 3 Then
                        ' From the WWCoord rectangle this value keeps (X1,Y2), (X2,Y2), (X2,Y1).
                        KosuuMax = SharedState.Kaku4Count
                        If SharedState.SutiNyurokuData(17) <> 0 Then

                            PointXs(0) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(0, 0)) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(1, 0)) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(2, 0)) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)) * 10)) / 10

                        Else
                            PointXs(0) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10

                        End If

                    ElseIf SharedState.SutiNyurokuData(16) = 4 Then
                        ' From the WWCoord rectangle this value keeps (X1,Y1), (X2,Y1), (X2,Y2).
                        KosuuMax = SharedState.Kaku4Count
                        If SharedState.SutiNyurokuData(17) <> 0 Then

                            PointXs(0) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(1, 0)) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(2, 0)) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.SutiNyurokuZahyo(3, 0)) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)) * 10)) / 10

                        Else
                            PointXs(0) = Fix(((ClickX + SharedState.WWCoordX1) * 10)) / 10
                            PointXs(1) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10
                            PointXs(2) = Fix(((ClickX + SharedState.WWCoordX2) * 10)) / 10

                            PointYs(0) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10
                            PointYs(1) = Fix(((BaseOffset + SharedState.WWCoordY1) * 10)) / 10
                            PointYs(2) = Fix(((BaseOffset + SharedState.WWCoordY2) * 10)) / 10

                        End If
                    End If

                    ' Uses the same centroid construction as style 7, applied to whichever three
                    ' points were chosen above.
                    Nx1 = (PointXs(1) + PointXs(2)) / 2

                    If PointXs(0) < Nx1 Then
                        CenterX = Fix((Nx1 - ((Nx1 - PointXs(0)) / 3)) * 10) / 10
                    Else
                        CenterX = Fix((Nx1 + ((PointXs(0) - Nx1) / 3)) * 10) / 10
                    End If

                    Nx1 = (PointYs(1) + PointYs(2)) / 2

                    If PointYs(0) < Nx1 Then
                        CenterY = Fix((Nx1 - ((Nx1 - PointYs(0)) / 3)) * 10) / 10
                    Else
                        CenterY = Fix((Nx1 + ((PointYs(0) - Nx1) / 3)) * 10) / 10
                    End If
                End If

            End If

        Else
            ' Outside WorkMode 0 every group is compared, including the highest-numbered one.
            KosuuMax = SharedState.Kaku4Count
        End If

        ' Both counts must be positive; CadData rows and group numbers both start at 1.
        If SharedState.LineCount > 0 And SharedState.Kaku4Count > 0 Then

            For Koteisu = 1 To KosuuMax
                Kosuu = 0
                For L = 1 To SharedState.LineCount

                    ' A record belongs to group Koteisu when column 9 matches it, and is on the
                    ' current floor when column 8 equals Kaisu. It counts only if column 0 is 2 or
                    ' 21 and column 11 is 0; records with column 11 nonzero are handled by the
                    ' enclosure test further down.
                    If (SharedState.CadData(L, 9) = Koteisu And SharedState.CadData(L, 8) = SharedState.Kaisu) And _
                        (SharedState.CadData(L, 0) = 2 Or SharedState.CadData(L, 0) = 21) And _
                        SharedState.CadData(L, 11) = 0 Then
                        ' In WorkMode 41 and 42, the group equal to CurrentGroup leaves the record
                        ' loop at its first matching record. Kosuu therefore never reaches 4, and
                        ' that group is never compared against the outline.
                        If WorkMode = 41 Or WorkMode = 42 Then
                            If CurrentGroup = Koteisu Then
                                Exit For
                            End If
                        End If

                        ' Columns 1 and 2 are one end of a record and columns 3 and 4 the other.
                        ' The first record seeds the extent with its sorted ends, records 2 to 4
                        ' widen it, and the comparison happens only at the fourth. A group with
                        ' fewer than four matching records is never compared, and records past the
                        ' fourth are ignored. Example: records (0,0)-(10,0), (10,0)-(10,8),
                        ' (10,8)-(0,8) and (0,8)-(0,0) give x 0 to 10 and y 0 to 8.
                        Kosuu = Kosuu + 1
                        If Kosuu = 1 Then
                            If SharedState.CadData(L, 1) <= SharedState.CadData(L, 3) Then
                                Kabesx = SharedState.CadData(L, 1)
                                Kabeex = SharedState.CadData(L, 3)
                            Else
                                Kabeex = SharedState.CadData(L, 1)
                                Kabesx = SharedState.CadData(L, 3)
                            End If

                            If SharedState.CadData(L, 2) <= SharedState.CadData(L, 4) Then
                                Kabesy = SharedState.CadData(L, 2)
                                Kabeey = SharedState.CadData(L, 4)

                            Else
                                Kabeey = SharedState.CadData(L, 2)
                                Kabesy = SharedState.CadData(L, 4)
                            End If

                        ElseIf Kosuu = 2 Or Kosuu = 3 Or Kosuu = 4 Then

                            If SharedState.CadData(L, 1) <= SharedState.CadData(L, 3) Then
                                If Kabesx > SharedState.CadData(L, 1) Then
                                    Kabesx = SharedState.CadData(L, 1)
                                End If

                                If Kabeex < SharedState.CadData(L, 3) Then
                                    Kabeex = SharedState.CadData(L, 3)
                                End If

                            Else
                                If Kabesx > SharedState.CadData(L, 3) Then
                                    Kabesx = SharedState.CadData(L, 3)
                                End If

                                If Kabeex < SharedState.CadData(L, 1) Then
                                    Kabeex = SharedState.CadData(L, 1)
                                End If

                            End If

                            If SharedState.CadData(L, 2) <= SharedState.CadData(L, 4) Then
                                If Kabesy > SharedState.CadData(L, 2) Then
                                    Kabesy = SharedState.CadData(L, 2)
                                End If

                                If Kabeey < SharedState.CadData(L, 4) Then
                                    Kabeey = SharedState.CadData(L, 4)
                                End If

                            Else
                                If Kabesy > SharedState.CadData(L, 4) Then
                                    Kabesy = SharedState.CadData(L, 4)
                                End If

                                If Kabeey < SharedState.CadData(L, 2) Then
                                    Kabeey = SharedState.CadData(L, 2)
                                End If

                            End If

                            If Kosuu = 4 Then

                                ' Handles a rectangle outline (style 3, style 35 with (16) and
                                ' (17) both 0, or WorkMode 41). The tests run in this order and
                                ' the first hit returns: the whole rectangle inside the extent
                                ' inset by Tolerance, the center strictly inside, each corner
                                ' inside the inset extent, the whole extent inside the rectangle,
                                ' then each extent corner inside the rectangle inset by Tolerance.
                                If (WorkMode = 0 And (SharedState.WorkStyle = 3 Or (SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0 And _
                                    SharedState.SutiNyurokuData(17) = 0))) Or WorkMode = 41 Then

                                    ' Inset example: with an extent of 0 to 10 on both axes and
                                    ' Tolerance 1, a value must lie strictly between 1 and 9. A
                                    ' new rectangle from x 9.5 to 20 and y 2 to 5 fails every test
                                    ' here. Its corners have x 9.5 or 20, its center x is 14.7,
                                    ' and the extent's x of 10 is not above 9.5 + 1, so an overlap
                                    ' of half a unit is not reported.
                                    If ((FirstX > Kabesx + Tolerance) And (FirstX < Kabeex - Tolerance)) And _
                                       ((ThirdX > Kabesx + Tolerance) And (ThirdX < Kabeex - Tolerance)) And _
                                        ((FirstY > Kabesy + Tolerance) And (FirstY < Kabeey - Tolerance)) And _
                                        ((ThirdY > Kabesy + Tolerance) And (ThirdY < Kabeey - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    ' The center test has no inset, so it catches a rectangle
                                    ' straddling the extent where no corner lies inside. Example:
                                    ' with an extent of x 0 to 10 and y 0 to 8, a rectangle from x
                                    ' -5 to 15 and y 2 to 6 has center (5, 4) and is reported
                                    ' here.
                                    If (CenterX > Kabesx) And (CenterX < Kabeex) And _
                                        (CenterY > Kabesy) And (CenterY < Kabeey) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    If ((FirstX > Kabesx + Tolerance) And (FirstX < Kabeex - Tolerance)) And _
                                                 ((FirstY > Kabesy + Tolerance) And (FirstY < Kabeey - Tolerance)) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If ((FirstX > Kabesx + Tolerance) And (FirstX < Kabeex - Tolerance)) And _
                                                 ((ThirdY > Kabesy + Tolerance) And (ThirdY < Kabeey - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    If ((ThirdX > Kabesx + Tolerance) And (ThirdX < Kabeex - Tolerance)) And _
                                                 ((FirstY > Kabesy + Tolerance) And (FirstY < Kabeey - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    If ((ThirdX > Kabesx + Tolerance) And (ThirdX < Kabeex - Tolerance)) And _
                                                 ((ThirdY > Kabesy + Tolerance) And (ThirdY < Kabeey - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    ' This test is inclusive and ignores Tolerance. It flags an
                                    ' existing group lying wholly within the new rectangle,
                                    ' including one whose edges coincide with it.
                                    If (Kabesx >= FirstX) And (Kabesx <= ThirdX) And _
                                                (Kabeex >= FirstX) And (Kabeex <= ThirdX) And _
                                                (Kabesy >= FirstY) And (Kabesy <= ThirdY) And _
                                                (Kabeey >= FirstY) And (Kabeey <= ThirdY) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    ' Mirrors the corner tests above: each corner of the existing
                                    ' extent is checked against the new rectangle inset by
                                    ' Tolerance.
                                    If ((Kabesx > FirstX + Tolerance) And (Kabesx < ThirdX - Tolerance)) And _
                                                ((Kabesy > FirstY + Tolerance) And (Kabesy < ThirdY - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    If ((Kabesx > FirstX + Tolerance) And (Kabesx < ThirdX - Tolerance)) And _
                                                ((Kabeey > FirstY + Tolerance) And (Kabeey < ThirdY - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If

                                    If ((Kabeex > FirstX + Tolerance) And (Kabeex < ThirdX - Tolerance)) And _
                                                ((Kabesy > FirstY + Tolerance) And (Kabesy < ThirdY - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If ((Kabeex > FirstX + Tolerance) And (Kabeex < ThirdX - Tolerance)) And _
                                                ((Kabeey > FirstY + Tolerance) And (Kabeey < ThirdY - Tolerance)) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub

                                    End If
                                ElseIf ((WorkMode = 0 And SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0) And SharedState.SutiNyurokuData(17) <> 0) Or _
                                        WorkMode = 42 Then
                                    ' Handles a four-corner outline (style 35 with (16) = 0 and
                                    ' (17) nonzero, or WorkMode 42). Each of the four corners is
                                    ' tested against the extent inset by Tolerance, inclusive at
                                    ' the inset edge, plus the strict center test. Unlike the
                                    ' rectangle case, there is no test for the existing group
                                    ' lying inside the new shape.
                                    If (FirstX >= Kabesx + Tolerance) And _
                                    (FirstX <= Kabeex - Tolerance) And _
                                    (FirstY >= Kabesy + Tolerance) And _
                                    (FirstY <= Kabeey - Tolerance) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If (CenterX > Kabesx) And (CenterX < Kabeex) And _
                                        (CenterY > Kabesy) And (CenterY < Kabeey) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If (SecondX >= Kabesx + Tolerance) And _
                                       (SecondX <= Kabeex - Tolerance) And _
                                       (SecondY >= Kabesy + Tolerance) And _
                                       (SecondY <= Kabeey - Tolerance) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If (ThirdX >= Kabesx + Tolerance) And _
                                       (ThirdX <= Kabeex - Tolerance) And _
                                       (ThirdY >= Kabesy + Tolerance) And _
                                       (ThirdY <= Kabeey - Tolerance) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If (FourthX >= Kabesx + Tolerance) And _
                                       (FourthX <= Kabeex - Tolerance) And _
                                       (FourthY >= Kabesy + Tolerance) And _
                                       (FourthY <= Kabeey - Tolerance) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                ElseIf (WorkMode = 0 And (SharedState.WorkStyle = 7 Or (SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) > 0))) Or _
                                    WorkMode = 30 Then
                                    ' Handles a three-point outline (style 7, style 35 with (16)
                                    ' above 0, or WorkMode 30). First all three points must lie
                                    ' inside the extent, inclusive and with no inset; then the
                                    ' centroid is tested strictly inside; then each point is
                                    ' tested against the extent inset by Tolerance.
                                    If (PointXs(0) >= Kabesx) And _
                                    (PointXs(0) <= Kabeex) And _
                                    (PointXs(1) >= Kabesx) And _
                                    (PointXs(1) <= Kabeex) And _
                                    (PointXs(2) >= Kabesx) And _
                                    (PointXs(2) <= Kabeex) And _
                                    (PointYs(0) >= Kabesy) And _
                                    (PointYs(0) <= Kabeey) And _
                                    (PointYs(1) >= Kabesy) And _
                                    (PointYs(1) <= Kabeey) And _
                                    (PointYs(2) >= Kabesy) And _
                                    (PointYs(2) <= Kabeey) Then
                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If (CenterX > Kabesx) And (CenterX < Kabeex) And _
                                        (CenterY > Kabesy) And (CenterY < Kabeey) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    ' These per-point tests matter when some point lies outside
                                    ' the extent: a single point more than Tolerance inside the
                                    ' edges is enough to report overlap.
                                    If PointXs(0) > Kabesx + Tolerance And PointXs(0) < Kabeex - Tolerance And _
                                       PointYs(0) > Kabesy + Tolerance And PointYs(0) < Kabeey - Tolerance Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If PointXs(1) > Kabesx + Tolerance And PointXs(1) < Kabeex - Tolerance And _
                                       PointYs(1) > Kabesy + Tolerance And PointYs(1) < Kabeey - Tolerance Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                    If PointXs(2) > Kabesx + Tolerance And PointXs(2) < Kabeex - Tolerance And _
                                       PointYs(2) > Kabesy + Tolerance And PointYs(2) < Kabeey - Tolerance Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If

                                End If
                            End If
                        End If
                    End If
                Next L
            Next Koteisu

            ' For a rectangle outline only, a second pass reports any group whose points all fall
            ' within the new rectangle, edges included.
            If (WorkMode = 0 And SharedState.WorkStyle = 3) Or WorkMode = 41 Then
                If SharedState.Kaku3Count > 0 Then
                    ' Covers groups up to Kaku3Count built from records whose column 0 is 5 or 51.
                    ' Only the first point (columns 1 and 2) of each of the first three matching
                    ' records is used, and the test runs at the third. Column 11 is not checked
                    ' here, and the CurrentGroup skip does not apply.
                    For Koteisu = 1 To SharedState.Kaku3Count
                        Kosuu = 0
                        For L = 1 To SharedState.LineCount
                            If (SharedState.CadData(L, 9) = Koteisu And SharedState.CadData(L, 8) = SharedState.Kaisu) And _
                                (SharedState.CadData(L, 0) = 5 Or SharedState.CadData(L, 0) = 51) Then
                                Kosuu = Kosuu + 1
                                If Kosuu = 1 Then
                                    Kabesx = SharedState.CadData(L, 1)
                                    Kabesy = SharedState.CadData(L, 2)
                                ElseIf Kosuu = 2 Then
                                    Kabeex = SharedState.CadData(L, 1)
                                    Kabeey = SharedState.CadData(L, 2)

                                ElseIf Kosuu = 3 Then

                                    Kabes = SharedState.CadData(L, 1)
                                    Kabee = SharedState.CadData(L, 2)

                                    If (FirstX <= Kabesx And ThirdX >= Kabesx) And _
                                            (FirstY <= Kabesy And ThirdY >= Kabesy) And _
                                            (FirstX <= Kabeex And ThirdX >= Kabeex) And _
                                            (FirstY <= Kabeey And ThirdY >= Kabeey) And _
                                            (FirstX <= Kabes And ThirdX >= Kabes) And _
                                            (FirstY <= Kabee And ThirdY >= Kabee) Then

                                        SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next L
                    Next Koteisu
                End If
                ' Then come the records the main scan skipped: those of type 2 or 21 with column
                ' 11 nonzero. The first point of each of the first four records of a group must
                ' lie within the rectangle. This loop runs to Kaku4Count, so it includes the group
                ' the main scan leaves out in style 3.
                For Koteisu = 1 To SharedState.Kaku4Count
                    Kosuu = 0
                    For L = 1 To SharedState.LineCount
                        If (SharedState.CadData(L, 9) = Koteisu And SharedState.CadData(L, 8) = SharedState.Kaisu) And _
                            (SharedState.CadData(L, 0) = 2 Or SharedState.CadData(L, 0) = 21) And _
                            (SharedState.CadData(L, 11) <> 0) Then
                            Kosuu = Kosuu + 1
                            If Kosuu = 1 Then
                                Kabesx = SharedState.CadData(L, 1)
                                Kabesy = SharedState.CadData(L, 2)
                            ElseIf Kosuu = 2 Then
                                Kabeex = SharedState.CadData(L, 1)
                                Kabeey = SharedState.CadData(L, 2)
                            ElseIf Kosuu = 3 Then
                                Kabes = SharedState.CadData(L, 1)
                                Kabee = SharedState.CadData(L, 2)
                            ElseIf Kosuu = 4 Then
                                Kabes2 = SharedState.CadData(L, 1)
                                Kabee2 = SharedState.CadData(L, 2)
                                ' Example: with the rectangle x 0 to 10 and y 0 to 10, the points
                                ' (0,0), (10,0), (10,10) and (0,10) all pass the inclusive bounds,
                                ' so the group is reported.
                                If (FirstX <= Kabesx And ThirdX >= Kabesx) And _
                                    (FirstY <= Kabesy And ThirdY >= Kabesy) And _
                                    (FirstX <= Kabeex And ThirdX >= Kabeex) And _
                                    (FirstY <= Kabeey And ThirdY >= Kabeey) And _
                                    (FirstX <= Kabes And ThirdX >= Kabes) And _
                                    (FirstY <= Kabee And ThirdY >= Kabee) And _
                                    (FirstX <= Kabes2 And ThirdX >= Kabes2) And _
                                    (FirstY <= Kabee2 And ThirdY >= Kabee2) Then
                                    SharedState.FloorDuplicatePresent = True
                                    Exit Sub
                                End If

                            End If
                        End If
                    Next L
                Next Koteisu
            End If
        End If

        ' The remaining checks run in this fixed order, each only if none before it set the flag;
        ' the first one to set it ends the method. Whatever the last call leaves in
        ' FloorDuplicatePresent is the result.
        CheckYukaOverlap()
        If SharedState.FloorDuplicatePresent = True Then
            Exit Sub
        Else
            FlagOverlappingSegments()
            If SharedState.FloorDuplicatePresent = True Then
                Exit Sub
            Else
                CheckLineOverlap()
                If SharedState.FloorDuplicatePresent = True Then
                    Exit Sub
                Else
                    CheckOverlapSegments()
                    If SharedState.FloorDuplicatePresent = True Then
                        Exit Sub
                    Else
                        CheckFloorOverlapForSelection()
                        If SharedState.FloorDuplicatePresent = True Then
                            Exit Sub
                        Else
                            CheckFloorOverlapForNew()
                        End If
                    End If
                End If
            End If
        End If

    End Sub
End Class
End Namespace
