' Measures how far three groups of CadData lines reach along one SinData row, and stores the
' results as min/max pairs in the shared XWidth1-3 or YWidth1-3 arrays. WidthSantei picks the
' first SinData row that matches AxisDisplay and the YTori or XTori key. It first collects the
' endpoints of type 2 and type 5 lines that lie on that row's coordinate within SakuzuGosa. It
' then widens the same pairs with the points where those lines cross the row's segment line. Pairs
' that nothing touched become 0, and when Kaidate is nonzero a final scan sets HariXWidth2 or
' HariYWidth2. Option Strict Off lets CadData and SinData values be compared with numbers and
' assigned to strings without explicit conversions.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Reads SinData, CadData, SinCount, LineCount, AxisDisplay, YTori, XTori, SakuzuGosa and
    ''' Kaidate from the shared module state, and writes only shared results: the six width pairs,
    ''' LLength, MMeasure, HariXWidth2 and HariYWidth2. If no SinData row matches, or AxisDisplay is
    ''' neither 1 nor 2, the first pass adds nothing. The intersection pass then sees an all-zero
    ''' segment whose determinant is 0 for every line, so every pair ends at 0.
    ''' </summary>
    Public Sub WidthSantei()

        Dim i As Integer
        Dim ITEMP As Integer
        ' IF1 to IF4 and JF4 turn the chosen SinData segment into the line IF3*x + IF4*y + JF4 =
        ' 0. JF1 to JF3 do the same for each CadData line, and KF1 and KF2 are that line's
        ' direction.
        Dim IF1 As Double
        Dim IF2 As Double
        Dim IF3 As Double
        Dim IF4 As Double
        Dim JF1 As Double
        Dim JF2 As Double
        Dim JF3 As Double
        Dim JF4 As Double
        Dim KF1 As Double
        Dim KF2 As Double
        Dim LF1 As Double
        Dim LF2 As Double
        ' RIF1 and RJF1 hold the crossing point of the two lines, truncated toward zero by Fix.
        Dim RJF1 As Double
        Dim RIF1 As Double
        ' KKK is not a loop counter; like LLength and MMeasure, it is a first-hit flag, here for
        ' group 3.
        Dim JJJ As Integer
        Dim III As Integer
        Dim KKK As Integer
        Dim wkstr As String

        ' Start and end coordinates of the chosen SinData segment, read from columns 1 to 4
        ' through Val.
        Dim HanteiSin1 As Double
        Dim HanteiSin2 As Double
        Dim HanteiSin3 As Double
        Dim HanteiSin4 As Double

        ' Endpoint coordinates of the CadData line being tested in the intersection pass.
        Dim hanteicad1 As Double
        Dim hanteicad2 As Double
        Dim hanteicad3 As Double
        Dim hanteicad4 As Double

        wkstr = ""

        'ADD 2003.8.31 ‚(‚|"Å‹߂݂𒲂ׂÄAÅ‹߂݂Ìü•ª‚Ì‰¡’·‚³‚Ì‹‚ß•û ‚ð@•ύX
        LLength = 0
        ' LLength (set just above), MMeasure and KKK record whether group 1, 2 or 3 has had its
        ' first endpoint. The first hit sets both ends of that group's pair to the value, and
        ' later hits only widen the pair.
        MMeasure = 0
        KKK = 0

        'YWidth‚̏‰Šú’l
        XWidth1(0) = 100000
        ' Each pair is (min, max) and starts at 100000 and -100000, so in the intersection pass
        ' any value inside that range replaces the sentinel. A pair still at a sentinel after both
        ' passes is reset to 0 further down.
        XWidth1(1) = -100000

        XWidth2(0) = 100000
        XWidth2(1) = -100000

        XWidth3(0) = 100000
        XWidth3(1) = -100000

        YWidth1(0) = 100000
        YWidth1(1) = -100000

        YWidth2(0) = 100000
        YWidth2(1) = -100000

        YWidth3(0) = 100000
        YWidth3(1) = -100000
        'ADD END 2003.8.9

        For JJJ = 1 To SinCount
            '’PŽ¿
            If AxisDisplay = 1 And SinData(JJJ, 0) = 2 And SinData(JJJ, 9) = YTori Then


                '@X•Ó‚ÌÅ‹““_‚ðŽæ“¾
                For III = 1 To LineCount

                    'I‚ꂽüˆÈŠO‚ðŒvŽZÎÛ‚Æ‚·‚é(‹ÈüA“ñŽŸüŠÜ‚Þ)
                    wkstr = "" 'V‚µ‚¢ü‚Ì“Ç‚Ýž‚ÝÌ—p
                    ' Only types 2 and 5 are measured. wkstr stays empty unless Val of column 5
                    ' gives 0, in which case it holds that column's text. The next test then drops
                    ' the line when that text equals Messages.ifj(). Clearing wkstr on every pass
                    ' keeps the previous line's text from carrying over.
                    If (CadData(III, 0) = 2 Or CadData(III, 0) = 5) And Val(CadData(III, 5)) = 0 Then
                        wkstr = CadData(III, 5)
                    End If

                    If (CadData(III, 0) = 2 Or CadData(III, 0) = 5) And wkstr <> Messages.ifj() Then
                        ' Column 8 picks group 1, 2 or 3 and so the pair XWidth1, XWidth2 or
                        ' XWidth3 that receives the x value. Any other value in column 8 leaves
                        ' the line unused.
                        If CadData(III, 8) = 1 Then     'X•ûŒü
                            'üã•Ó
                            If CadData(III, 2) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 2) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                ' Start point: if column 2 (its y) is within SakuzuGosa of the
                                ' row's column 2, the start x from column 1 is recorded. Example:
                                ' with row y 500 and SakuzuGosa 1, a line from (200, 500.5) to
                                ' (800, 900) adds 200 but not 800.
                                If LLength = 0 Then
                                    XWidth1(0) = CadData(III, 1)
                                    XWidth1(1) = CadData(III, 1)
                                    LLength = 1
                                Else
                                    If XWidth1(0) > CadData(III, 1) Then
                                        XWidth1(0) = CadData(III, 1)
                                    End If
                                    If XWidth1(1) < CadData(III, 1) Then
                                        XWidth1(1) = CadData(III, 1)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 4) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 4) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                ' End point: the same test on column 4 records the end x from
                                ' column 3, so a line lying along the row contributes both of its
                                ' ends.
                                If LLength = 0 Then
                                    XWidth1(0) = CadData(III, 3)
                                    XWidth1(1) = CadData(III, 3)
                                    LLength = 1
                                Else
                                    If XWidth1(0) > CadData(III, 3) Then
                                        XWidth1(0) = CadData(III, 3)
                                    End If
                                    If XWidth1(1) < CadData(III, 3) Then
                                        XWidth1(1) = CadData(III, 3)
                                    End If
                                End If
                            End If
                        ElseIf CadData(III, 8) = 2 Then 'Y•ûŒü
                            'üã•Ó
                            If CadData(III, 2) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 2) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                ' Group 2 applies the same two endpoint tests to XWidth2, with
                                ' MMeasure as its first-hit flag.
                                If MMeasure = 0 Then
                                    XWidth2(0) = CadData(III, 1)
                                    XWidth2(1) = CadData(III, 1)
                                    MMeasure = 1
                                Else
                                    If XWidth2(0) > CadData(III, 1) Then
                                        XWidth2(0) = CadData(III, 1)
                                    End If
                                    If XWidth2(1) < CadData(III, 1) Then
                                        XWidth2(1) = CadData(III, 1)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 4) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 4) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                If MMeasure = 0 Then
                                    XWidth2(0) = CadData(III, 3)
                                    XWidth2(1) = CadData(III, 3)
                                    MMeasure = 1
                                Else
                                    If XWidth2(0) > CadData(III, 3) Then
                                        XWidth2(0) = CadData(III, 3)
                                    End If
                                    If XWidth2(1) < CadData(III, 3) Then
                                        XWidth2(1) = CadData(III, 3)
                                    End If
                                End If
                            End If
                        ElseIf CadData(III, 8) = 3 Then 'ƒˆÊ’u
                            'üã•Ó
                            If CadData(III, 2) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 2) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                ' Group 3 applies them to XWidth3, with KKK as its flag.
                                If KKK = 0 Then
                                    XWidth3(0) = CadData(III, 1)
                                    XWidth3(1) = CadData(III, 1)
                                    KKK = 1
                                Else
                                    If XWidth3(0) > CadData(III, 1) Then
                                        XWidth3(0) = CadData(III, 1)
                                    End If
                                    If XWidth3(1) < CadData(III, 1) Then
                                        XWidth3(1) = CadData(III, 1)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 4) >= (SinData(JJJ, 2) - SakuzuGosa) And CadData(III, 4) <= _
                             (SinData(JJJ, 2) + SakuzuGosa) Then
                                If KKK = 0 Then
                                    XWidth3(0) = CadData(III, 3)
                                    XWidth3(1) = CadData(III, 3)
                                    KKK = 1
                                Else
                                    If XWidth3(0) > CadData(III, 3) Then
                                        XWidth3(0) = CadData(III, 3)
                                    End If
                                    If XWidth3(1) < CadData(III, 3) Then
                                        XWidth3(1) = CadData(III, 3)
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next III
                ' Only the first matching SinData row is measured; leaving the JJJ loop here means
                ' later rows with the same key are ignored.
                Exit For
            ElseIf AxisDisplay = 2 And SinData(JJJ, 0) = 1 And SinData(JJJ, 9) = XTori Then

                For III = 1 To LineCount
                    'I‚ꂽüˆÈŠO‚ðŒvŽZÎÛ‚Æ‚·‚é(‹ÈüA“ñŽŸüŠÜ‚Þ)
                    wkstr = "" 'V‚µ‚¢ü‚Ì“Ç‚Ýž‚ÝÌ—p
                    ' Same type and Messages.ifj() filter as in the AxisDisplay 1 branch.
                    If (CadData(III, 0) = 2 Or CadData(III, 0) = 5) And Val(CadData(III, 5)) = 0 Then
                        wkstr = CadData(III, 5)
                    End If

                    '@Y•Ó‚ÌÅ‹““_‚ðŽæ“¾
                    If (CadData(III, 0) = 2 Or CadData(III, 0) = 5) And wkstr <> Messages.ifj() Then
                        ' The axes swap here: an end whose x (column 1 or 3) is within SakuzuGosa
                        ' of the row's column 1 adds its y (column 2 or 4) to YWidth1, YWidth2 or
                        ' YWidth3, chosen by column 8.
                        If CadData(III, 8) = 1 Then     'Y•ûŒü
                            'üã•Ó
                            If CadData(III, 1) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 1) <= _
                             (SinData(JJJ, 1) + SakuzuGosa) Then
                                If LLength = 0 Then
                                    YWidth1(0) = CadData(III, 2)
                                    YWidth1(1) = CadData(III, 2)
                                    LLength = 1
                                Else
                                    If YWidth1(0) > CadData(III, 2) Then
                                        YWidth1(0) = CadData(III, 2)
                                    End If
                                    If YWidth1(1) < CadData(III, 2) Then
                                        YWidth1(1) = CadData(III, 2)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 3) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 3) <= _
                            (SinData(JJJ, 1) + SakuzuGosa) Then
                                ' The end-point test checks column 3 and records column 4,
                                ' mirroring the start-point test above.
                                If LLength = 0 Then
                                    YWidth1(0) = CadData(III, 4)
                                    YWidth1(1) = CadData(III, 4)
                                    LLength = 1
                                Else
                                    If YWidth1(0) > CadData(III, 4) Then
                                        YWidth1(0) = CadData(III, 4)
                                    End If
                                    If YWidth1(1) < CadData(III, 4) Then
                                        YWidth1(1) = CadData(III, 4)
                                    End If
                                End If
                            End If
                        ElseIf CadData(III, 8) = 2 Then 'YŽ²•ûŒü
                            'üã•Ó
                            If CadData(III, 1) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 1) <= _
                             (SinData(JJJ, 1) + SakuzuGosa) Then
                                ' Group 2 fills YWidth2, with MMeasure as its flag.
                                If MMeasure = 0 Then
                                    YWidth2(0) = CadData(III, 2)
                                    YWidth2(1) = CadData(III, 2)
                                    MMeasure = 1
                                Else
                                    If YWidth2(0) > CadData(III, 2) Then
                                        YWidth2(0) = CadData(III, 2)
                                    End If
                                    If YWidth2(1) < CadData(III, 2) Then
                                        YWidth2(1) = CadData(III, 2)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 3) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 3) <= _
                            (SinData(JJJ, 1) + SakuzuGosa) Then
                                If MMeasure = 0 Then
                                    YWidth2(0) = CadData(III, 4)
                                    YWidth2(1) = CadData(III, 4)
                                    MMeasure = 1
                                Else
                                    If YWidth2(0) > CadData(III, 4) Then
                                        YWidth2(0) = CadData(III, 4)
                                    End If
                                    If YWidth2(1) < CadData(III, 4) Then
                                        YWidth2(1) = CadData(III, 4)
                                    End If
                                End If
                            End If
                        ElseIf CadData(III, 8) = 3 Then 'ƒˆÊ’u
                            'üã•Ó
                            If CadData(III, 1) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 1) <= _
                             (SinData(JJJ, 1) + SakuzuGosa) Then
                                ' Group 3 fills YWidth3, with KKK as its flag.
                                If KKK = 0 Then
                                    YWidth3(0) = CadData(III, 2)
                                    YWidth3(1) = CadData(III, 2)
                                    KKK = 1
                                Else
                                    If YWidth3(0) > CadData(III, 2) Then
                                        YWidth3(0) = CadData(III, 2)
                                    End If
                                    If YWidth3(1) < CadData(III, 2) Then
                                        YWidth3(1) = CadData(III, 2)
                                    End If
                                End If
                            End If
                            '‰º•Ó
                            If CadData(III, 3) >= (SinData(JJJ, 1) - SakuzuGosa) And CadData(III, 3) <= _
                            (SinData(JJJ, 1) + SakuzuGosa) Then
                                If KKK = 0 Then
                                    YWidth3(0) = CadData(III, 4)
                                    YWidth3(1) = CadData(III, 4)
                                    KKK = 1
                                Else
                                    If YWidth3(0) > CadData(III, 4) Then
                                        YWidth3(0) = CadData(III, 4)
                                    End If
                                    If YWidth3(1) < CadData(III, 4) Then
                                        YWidth3(1) = CadData(III, 4)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next III
                ' As in the other branch, only the first matching row is used.
                Exit For
            End If
        Next JJJ


        'ADD END
        LF2 = 0.000001
        '#1,#2,#3,#4‚Ì“_‚ªˆê’v‚·‚é‚©H
        For i = 1 To SinCount
            '’PŽ¿
            If AxisDisplay = 1 And SinData(i, 0) = 2 And SinData(i, 9) = YTori Then
                ' The same first matching row supplies the segment from (HanteiSin1, HanteiSin2)
                ' to (HanteiSin3, HanteiSin4). LF2, set to 0.000001 above, is the determinant size
                ' below which two lines count as parallel.
                HanteiSin1 = Val(SinData(i, 1))
                HanteiSin2 = Val(SinData(i, 2))
                HanteiSin3 = Val(SinData(i, 3))
                HanteiSin4 = Val(SinData(i, 4))
                Exit For
            ElseIf AxisDisplay = 2 And SinData(i, 0) = 1 And SinData(i, 9) = XTori Then
                HanteiSin1 = Val(SinData(i, 1))
                HanteiSin2 = Val(SinData(i, 2))
                HanteiSin3 = Val(SinData(i, 3))
                HanteiSin4 = Val(SinData(i, 4))
                Exit For
            End If
        Next i
        ' IF1 and IF2 are the segment's direction, and (IF3, IF4) = (-dy, dx) is its normal. JF4 =
        ' x1*y2 - x2*y1 completes IF3*x + IF4*y + JF4 = 0. Example: (0,0) to (10,0) gives IF3 0,
        ' IF4 10 and JF4 0, which is the line y = 0.
        IF1 = HanteiSin3 - HanteiSin1
        IF2 = HanteiSin4 - HanteiSin2
        IF3 = -IF2
        IF4 = IF1
        JF4 = HanteiSin1 * HanteiSin4 - HanteiSin3 * HanteiSin2
        'Û‚´’Pˆʂ̌şw
        For ITEMP = 1 To LineCount
            '‚Û‚´
            wkstr = "" 'V‚µ‚¢ü‚Ì“Ç‚Ýž‚ÝÌ—p
            ' Second pass over every CadData line, with the same type and Messages.ifj() filter.
            ' This time it adds the point where the line crosses the segment's extended line.
            If (CadData(ITEMP, 0) = 2 Or CadData(ITEMP, 0) = 5) And Val(CadData(ITEMP, 5)) = 0 Then
                wkstr = CadData(ITEMP, 5)
            End If

            If (CadData(ITEMP, 0) = 2 Or CadData(ITEMP, 0) = 5) And wkstr <> Messages.ifj() Then
                hanteicad1 = CadData(ITEMP, 1)
                hanteicad2 = CadData(ITEMP, 2)
                hanteicad3 = CadData(ITEMP, 3)
                hanteicad4 = CadData(ITEMP, 4)
                ' Same construction for the CadData line, giving JF1*x + JF2*y + JF3 = 0.
                KF1 = hanteicad3 - hanteicad1
                KF2 = hanteicad4 - hanteicad2
                JF1 = -KF2
                JF2 = KF1
                JF3 = hanteicad1 * hanteicad4 - hanteicad3 * hanteicad2
                ' LF1 is the determinant of the two line equations. Below LF2 the lines are
                ' parallel, or one has zero length, and the empty branch skips the line.
                LF1 = IF3 * JF2 - JF1 * IF4
                If Math.Abs(LF1) < LF2 Then
                Else
                    ' Cramer's rule gives the crossing point. Example: segment (0,0)-(10,0) and
                    ' line (5,-5)-(5,5) give JF1 -10, JF2 0, JF3 50 and LF1 100, so RIF1 =
                    ' Fix(500/100) = 5 and RJF1 = Fix(0/100) = 0.
                    RIF1 = Fix((IF4 * JF3 - JF2 * JF4) / LF1)
                    RJF1 = Fix((JF1 * JF4 - IF3 * JF3) / LF1)
                    ' The crossing must lie strictly inside the CadData line's x span, so a
                    ' crossing exactly at an end is skipped. When both x values are equal, neither
                    ' branch runs and x is not checked. Only the CadData line's extent is tested;
                    ' the crossing may lie outside the SinData segment itself.
                    If CadData(ITEMP, 1) < CadData(ITEMP, 3) Then
                        If RIF1 <= CadData(ITEMP, 1) Or CadData(ITEMP, 3) <= RIF1 Then
                            GoTo Label2
                        Else
                        End If
                    ElseIf CadData(ITEMP, 1) > CadData(ITEMP, 3) Then
                        If RIF1 <= CadData(ITEMP, 3) Or CadData(ITEMP, 1) <= RIF1 Then
                            GoTo Label2
                        Else
                        End If
                    End If
                    ' Same strict test on y. Continuing the example, the span -5 to 5 contains 0,
                    ' so x = 5 is kept.
                    If CadData(ITEMP, 2) < CadData(ITEMP, 4) Then
                        If RJF1 <= CadData(ITEMP, 2) Or CadData(ITEMP, 4) <= RJF1 Then
                            GoTo Label2
                        Else
                        End If
                    ElseIf CadData(ITEMP, 2) > CadData(ITEMP, 4) Then
                        If RJF1 <= CadData(ITEMP, 4) Or CadData(ITEMP, 2) <= RJF1 Then
                            GoTo Label2
                        Else
                        End If
                    End If
                    ' AxisDisplay 1 widens an XWidth pair with the crossing x, and AxisDisplay 2
                    ' widens a YWidth pair with the crossing y, chosen by column 8. No first-hit
                    ' flag is used here because the sentinels give way to any value inside
                    ' ±100000.
                    If AxisDisplay = 1 Then
                        If CadData(ITEMP, 8) = 1 Then
                            If XWidth1(0) > RIF1 Then
                                XWidth1(0) = RIF1
                            End If
                            If XWidth1(1) < RIF1 Then
                                XWidth1(1) = RIF1
                            End If
                        ElseIf CadData(ITEMP, 8) = 2 Then
                            If XWidth2(0) > RIF1 Then
                                XWidth2(0) = RIF1
                            End If
                            If XWidth2(1) < RIF1 Then
                                XWidth2(1) = RIF1
                            End If
                        ElseIf CadData(ITEMP, 8) = 3 Then
                            If XWidth3(0) > RIF1 Then
                                XWidth3(0) = RIF1
                            End If
                            If XWidth3(1) < RIF1 Then
                                XWidth3(1) = RIF1
                            End If
                        End If
                    ElseIf AxisDisplay = 2 Then
                        If CadData(ITEMP, 8) = 1 Then
                            If YWidth1(0) > RJF1 Then
                                YWidth1(0) = RJF1
                            End If
                            If YWidth1(1) < RJF1 Then
                                YWidth1(1) = RJF1
                            End If
                        ElseIf CadData(ITEMP, 8) = 2 Then
                            If YWidth2(0) > RJF1 Then
                                YWidth2(0) = RJF1
                            End If
                            If YWidth2(1) < RJF1 Then
                                YWidth2(1) = RJF1
                            End If
                        ElseIf CadData(ITEMP, 8) = 3 Then
                            If YWidth3(0) > RJF1 Then
                                YWidth3(0) = RJF1
                            End If
                            If YWidth3(1) < RJF1 Then
                                YWidth3(1) = RJF1
                            End If
                        End If
                    End If
                End If
            End If
' Every GoTo Label2 from the range tests lands here and moves on to the next line.
Label2:
        Next ITEMP

        '' X•Ó©ÌŒã
        If XWidth1(0) = 100000 Then
            ' A pair still at its sentinel was touched by neither pass. Min and max are each reset
            ' to 0 so callers read 0 to 0 instead of ±100000.
            XWidth1(0) = 0
        End If
        If XWidth1(1) = -100000 Then
            XWidth1(1) = 0
        End If

        '' B X•Ó•Ì‚Ý
        If XWidth2(0) = 100000 Then
            XWidth2(0) = 0
        End If
        If XWidth2(1) = -100000 Then
            XWidth2(1) = 0
        End If

        '' C X•Ó©ÌŒã
        If XWidth3(0) = 100000 Then
            XWidth3(0) = 0
        End If
        If XWidth3(1) = -100000 Then
            XWidth3(1) = 0
        End If

        '' A Y•Ó©ÌŒã
        If YWidth1(0) = 100000 Then
            YWidth1(0) = 0
        End If
        If YWidth1(1) = -100000 Then
            YWidth1(1) = 0
        End If


        '' B Y•Ó•Ì‚Ý
        If YWidth2(0) = 100000 Then
            YWidth2(0) = 0
        End If
        If YWidth2(1) = -100000 Then
            YWidth2(1) = 0
        End If


        '' C Y•Ó©ÌŒã
        If YWidth3(0) = 100000 Then
            YWidth3(0) = 0
        End If
        If YWidth3(1) = -100000 Then
            YWidth3(1) = 0
        End If

        ' Cleared on every call, so both stay 0 when Kaidate is 0 or no matching line is found.
        HariXWidth2 = 0
        HariYWidth2 = 0


        ' Kaidate 0 skips the type 7 scan entirely.
        If Kaidate = 0 Then
            GoTo label7
        End If


        '@@•Ì‚Ý”»’è

        If AxisDisplay = 1 Then
            '±‚Ì•Ì‚Ý
            For i = 1 To SinCount
                ' Unlike the width passes, this scan checks every SinData row with the key. A
                ' match needs a type 7, group 2 line whose start and end y are both within
                ' SakuzuGosa of the row's column 2, meaning it lies along the row.
                If SinData(i, 0) = 2 And SinData(i, 9) = YTori Then

                    '@X•Ó‚ÌÅ‹““_‚ðŽæ“¾
                    For ITEMP = 1 To LineCount

                        '‹ü‚Ì’¸“_‚ð”äŠö
                        If CadData(ITEMP, 0) = 7 And CadData(ITEMP, 8) = 2 And _
                         (CadData(ITEMP, 2) >= (SinData(i, 2) - SakuzuGosa) And CadData(ITEMP, 2) <= _
                         (SinData(i, 2) + SakuzuGosa)) And _
                         (CadData(ITEMP, 4) >= (SinData(i, 2) - SakuzuGosa) And CadData(ITEMP, 4) <= _
                         (SinData(i, 2) + SakuzuGosa)) Then
                            ' The first match found sets the flag and ends the method, so later
                            ' rows and lines are not examined.
                            HariXWidth2 = 1 '•Ì‚Ý”»’è—p
                            GoTo label7
                        End If
                    Next ITEMP
                End If
            Next i


        ElseIf AxisDisplay = 2 Then

            ' Mirror for AxisDisplay 2, scanning every row whose column 0 is 1 and whose key
            ' equals XTori.
            For i = 1 To SinCount
                '¡‚Û‚´
                If SinData(i, 0) = 1 And SinData(i, 9) = XTori Then
                    '@X•Ó‚ÌÅ‹““_‚ðŽæ“¾
                    For ITEMP = 1 To LineCount
                        ' Here both ends' x (columns 1 and 3) must be within SakuzuGosa of the
                        ' row's column 1.
                        If CadData(ITEMP, 0) = 7 And CadData(ITEMP, 8) = 2 And _
                         (CadData(ITEMP, 1) >= (SinData(i, 1) - SakuzuGosa) And CadData(ITEMP, 1) <= _
                         (SinData(i, 1) + SakuzuGosa)) And _
                         (CadData(ITEMP, 3) >= (SinData(i, 1) - SakuzuGosa) And CadData(ITEMP, 3) <= _
                         (SinData(i, 1) + SakuzuGosa)) Then
                            ' As above, the first match sets HariYWidth2 and leaves.
                            HariYWidth2 = 1 ' •Ì‚Ý”»’è—p
                            GoTo label7
                        End If
                    Next ITEMP
                End If
            Next i
        End If

' Single exit for the Kaidate = 0 skip and for both found cases. An AxisDisplay other than 1 or 2
' also reaches it with neither flag set.
label7:
    End Sub
End Module
End Namespace
