' Marks and draws the current selection in the CAD view using the shared CadData table. In that
' table, column 0 holds a row's type, column 7 a colour or state code (5 marks a freshly picked
' row), column 8 is matched against Kaisu, and columns 1 and 2 hold a point. HandleSelectionClick
' and HandleSelectionAlternate reset the selection counters and redraw. They then call
' PaintCadLabels, DrawRoomPolygons or SelectTriangleAtClick and read the SentakuKaku4Count or
' SentakuKaku3Count those calls leave, flagging rows whose column 9 matches. DrawHighlights picks
' one type-6 point after DrawSelectedShapes has recoded points already flagged 5. ApplyCadColors
' later turns the remaining 5 flags into palette indices into KabeColorNO and redraws.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Replaces each 5 flag with a lasting code chosen from the row type, so the closing
    ''' GamenSaihyoji draws the row in its final colour. In mode 12 it instead sets column 9 of
    ''' every MensekiData row to 1 and leaves CadData untouched.
    ''' </summary>
    Private Sub ApplyCadColors()

        Dim Index As Integer

        If SharedState.WorkSentakuSyile = 12 Then
            ' MensekiData is indexed from 0, while the CadData rows below run from 1 to LineCount.
            For Index = 0 To SharedState.MensekiCount - 1
                SharedState.MensekiData(Index, 9) = 1
            Next Index
        Else
            For Index = 1 To SharedState.LineCount

                ' Type-4 rows take their index from column 9 in three bands: below 11 adds 9,
                ' below 21 adds 39, and higher values use 20. For example 3 gives 12, 15 gives 54
                ' and 25 gives 20.
                If SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 4 Then
                    If SharedState.CadData(Index, 9) < 11 Then
                        ' The index is also written into column 7, so the row is no longer 5 and a
                        ' later pass leaves it alone. main_bord.ForeColor ends up holding the
                        ' colour of the last type-4, 12 or 13 row processed.
                        main_bord.ForeColor = SharedState.KabeColorNO(SharedState.CadData(Index, 9) + 9)
                        SharedState.CadData(Index, 7) = SharedState.CadData(Index, 9) + 9
                    ElseIf SharedState.CadData(Index, 9) < 21 Then
                        main_bord.ForeColor = SharedState.KabeColorNO(SharedState.CadData(Index, 9) + 39)
                        SharedState.CadData(Index, 7) = SharedState.CadData(Index, 9) + 39
                    Else
                        main_bord.ForeColor = SharedState.KabeColorNO(20)
                        SharedState.CadData(Index, 7) = 20
                    End If
                ElseIf SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 1 Then
                    SharedState.CadData(Index, 7) = 6
                ElseIf SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 12 Then
                    ' Types 12 and 13 map to the fixed palette entries 25 and 28. Type 1 gets code
                    ' 6 without changing the form colour.
                    main_bord.ForeColor = SharedState.KabeColorNO(25)
                    SharedState.CadData(Index, 7) = 25
                ElseIf SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 13 Then
                    main_bord.ForeColor = SharedState.KabeColorNO(28)
                    SharedState.CadData(Index, 7) = 28
                ElseIf SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 14 Then
                End If
            Next Index
        End If

        ' Type-14 rows and any other type keep their 5 flag through the loop. The redraw runs in
        ' both modes.
        Call GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Selects at most one type-6 point. It flags the first row on the current Kaisu whose columns
    ''' 1 and 2 equal ClickX and BaseOffset exactly, and paints a magenta square on it.
    ''' </summary>
    Private Sub DrawHighlights()
        Dim Index As Integer
        Dim X(4) As Integer


        ' With no rows there is nothing to match, so even the redraw is skipped.
        If SharedState.LineCount = 0 Then Exit Sub
        Call GamenSaihyoji()
        ' DrawSelectedShapes must run before the new flag is set below; otherwise the point picked
        ' now would be recoded to 26 straight away.
        Call DrawSelectedShapes()
        ' The comparison below uses ClickX and BaseOffset as they stand after CollectNearbyPoints
        ' returns.
        Call CollectNearbyPoints()
        Dim wC As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(255, 0, 255)))
        Dim Tep As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(255, 0, 255)))


        For Index = 1 To SharedState.LineCount

            ' Coordinates are compared for exact equality, and the loop stops at the first match.
            If SharedState.CadData(Index, 0) = 6 And SharedState.CadData(Index, 8) = SharedState.Kaisu And SharedState.CadData(Index, 1) = ClickX And SharedState.CadData(Index, 2) = BaseOffset Then
                SharedState.CadData(Index, 7) = 5
                ' Int(Val(...)) gives whole-number centres. The square reaches 100 units either
                ' side in mode 2 and 80 in mode 1.
                X(1) = Int(Val(SharedState.CadData(Index, 1)))
                X(2) = Int(Val(SharedState.CadData(Index, 2)))
                ' When TaiShindanKOHO is neither 1 nor 2, the row is still flagged but nothing is
                ' painted.
                If SharedState.TaiShindanKOHO = 2 Then
                    _graphics.FillRectangle(wC, X(1) - 100, X(2) - 100, 200, 200)
                    Tep.Width = 20
                    _graphics.DrawRectangle(Tep, X(1) - 100, X(2) - 100, 200, 200)
                ElseIf SharedState.TaiShindanKOHO = 1 Then
                    _graphics.FillRectangle(wC, X(1) - 80, X(2) - 80, 160, 160)
                End If
                ' In WorkStyle 6 the picked row number and its point are kept in WWorkLine and
                ' WWCoordX1/Y1.
                If SharedState.WorkStyle = 6 Then
                    SharedState.WWorkLine = Index
                    SharedState.WWCoordX1 = SharedState.CadData(Index, 1)
                    SharedState.WWCoordY1 = SharedState.CadData(Index, 2)
                End If
                属性編集ToolStripMenuItem.Enabled = True
                SharedState.SentakuZumiChk = True
                _hitIndex = 0

                ' The brush and pen are disposed on both exit paths: here before the early Exit
                ' Sub, and after the loop when nothing matched.
                wC.Dispose()
                Tep.Dispose()
                Exit Sub
            End If
        Next Index
        wC.Dispose()
        Tep.Dispose()
    End Sub
    ''' <summary>
    ''' Gives every row flagged 5 a fixed code while painting it. Type-6 points become 26 and are
    ''' drawn as squares; type-400 points become 18 and are drawn as circles.
    ''' </summary>
    Private Sub DrawSelectedShapes()
        Dim Index As Integer
        Dim X(4) As Integer


        Dim wC As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(245, 255, 255)))
        Dim Tep As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(51, 0, 204)))


        For Index = 1 To SharedState.LineCount

            If SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 6 Then
                SharedState.CadData(Index, 7) = 26
                X(1) = Int(Val(SharedState.CadData(Index, 1)))
                X(2) = Int(Val(SharedState.CadData(Index, 2)))
                ' The brush is disposed and recreated for each matched row. The pen is replaced
                ' only in mode 2.
                wC.Dispose()
                ' Unlike DrawHighlights, every mode other than 2 falls through to the teal
                ' 160-unit square, so a type-6 row is always painted.
                If SharedState.TaiShindanKOHO = 2 Then
                    wC = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(255, 255, 0)))
                    _graphics.FillRectangle(wC, X(1) - 100, X(2) - 100, 200, 200)
                    Tep.Dispose()
                    Tep = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0)))
                    Tep.Width = 60
                    _graphics.DrawRectangle(Tep, X(1) - 100, X(2) - 100, 200, 200)
                Else
                    wC = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 153, 153)))
                    _graphics.FillRectangle(wC, X(1) - 80, X(2) - 80, 160, 160)
                End If

            ElseIf SharedState.CadData(Index, 7) = 5 And SharedState.CadData(Index, 0) = 400 Then
                ' Type-400 rows get a blue circle of diameter 200 centred on the point, whatever
                ' TaiShindanKOHO holds.
                SharedState.CadData(Index, 7) = 18
                X(1) = Int(Val(SharedState.CadData(Index, 1)))
                X(2) = Int(Val(SharedState.CadData(Index, 2)))
                wC.Dispose()
                wC = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 255)))
                _graphics.FillEllipse(wC, X(1) - 100, X(2) - 100, 200, 200)
            End If
        Next Index
        ' Whichever brush and pen are current at the end are released here; earlier ones were
        ' disposed inside the loop.
        wC.Dispose()
        Tep.Dispose()
    End Sub
    ''' <summary>
    ''' Resolves a click into a selected area. Four-sided shapes found by PaintCadLabels or
    ''' DrawRoomPolygons take priority, and triangles are tried only when none was chosen. Matching
    ''' rows get 5 in column 7 and 4 in column 10, and the WCoord box is copied into WWCoord.
    ''' </summary>
    Private Sub HandleSelectionClick()
        Dim Index As Integer
        Dim Kaku4Selected As Boolean = False

        ' With no shapes of either kind there is nothing to hit, so the previous selection state
        ' is left as it was.
        If SharedState.Kaku3Count = 0 And SharedState.Kaku4Count = 0 Then Exit Sub

        ' The counters are zeroed here, so any nonzero SentakuKaku4Count below was set by one of
        ' the calls that follow.
        SharedState.KaitenChk = False
        SharedState.SentakuKaku3Count = 0
        SharedState.SentakuKaku4Count = 0
        SharedState.SentakuZumiChk = False
        Call GamenSaihyoji()

        ' WorkStyle 110 skips the four-sided search and goes straight to triangles.
        If SharedState.WorkStyle <> 110 Then
            Call PaintCadLabels()
            ' This branch handles only rows whose column 11 is 0. Mode 0 matches type-2 rows and
            ' copies columns 5, 14 and 15; mode 6 matches type-10 rows and copies column 5 into
            ' KoyaTakasa.
            If SharedState.SentakuKaku4Count <> 0 Then
                For Index = 1 To SharedState.LineCount
                    ' Every matching row on the current Kaisu is flagged, not only the first.
                    If (SharedState.WorkSentakuSyile = 0 And SharedState.CadData(Index, 9) = SharedState.SentakuKaku4Count And SharedState.CadData(Index, 0) = 2 And SharedState.CadData(Index, 8) = SharedState.Kaisu And SharedState.CadData(Index, 11) = 0) Then
                        SharedState.CadData(Index, 7) = 5
                        SharedState.CadData(Index, 10) = 4
                        SharedState.WWCoordX1 = SharedState.WCoordX1
                        SharedState.WWCoordY1 = SharedState.WCoordY1
                        SharedState.WWCoordY2 = SharedState.WCoordY2
                        SharedState.WWCoordX2 = SharedState.WCoordX2
                        SharedState.Situmei = SharedState.CadData(Index, 5)
                        SharedState.SitumeiHyoji = SharedState.CadData(Index, 14)
                        SharedState.FloorAttribute = SharedState.CadData(Index, 15)
                    ElseIf (SharedState.WorkSentakuSyile = 6 And SharedState.CadData(Index, 9) = SharedState.SentakuKaku4Count And SharedState.CadData(Index, 0) = 10 And SharedState.CadData(Index, 8) = SharedState.Kaisu And SharedState.CadData(Index, 11) = 0) Then
                        SharedState.CadData(Index, 7) = 5
                        SharedState.CadData(Index, 10) = 4
                        SharedState.WWCoordX1 = SharedState.WCoordX1
                        SharedState.WWCoordY1 = SharedState.WCoordY1
                        SharedState.WWCoordY2 = SharedState.WCoordY2
                        SharedState.WWCoordX2 = SharedState.WCoordX2
                        SharedState.KoyaTakasa = SharedState.CadData(Index, 5)
                    End If
                Next

                属性編集ToolStripMenuItem.Enabled = True
                ' These are set whenever the count is nonzero, independent of how many rows the
                ' loop flagged.
                SharedState.SentakuZumiChk = True
                Kaku4Selected = True


            Else
                ' Runs only when PaintCadLabels left no count. It matches rows with nonzero column
                ' 11, copies the same fields, and also sets KaitenChk.
                Call DrawRoomPolygons()

                If SharedState.SentakuKaku4Count <> 0 Then
                    For Index = 1 To SharedState.LineCount
                        If (SharedState.WorkSentakuSyile = 0 And SharedState.CadData(Index, 9) = SharedState.SentakuKaku4Count And SharedState.CadData(Index, 0) = 2 And SharedState.CadData(Index, 8) = SharedState.Kaisu And SharedState.CadData(Index, 11) <> 0) Then

                            SharedState.KaitenChk = True
                            SharedState.CadData(Index, 7) = 5
                            SharedState.CadData(Index, 10) = 4
                            SharedState.WWCoordX1 = SharedState.WCoordX1
                            SharedState.WWCoordY1 = SharedState.WCoordY1
                            SharedState.WWCoordY2 = SharedState.WCoordY2
                            SharedState.WWCoordX2 = SharedState.WCoordX2

                            SharedState.Situmei = SharedState.CadData(Index, 5)
                            SharedState.SitumeiHyoji = SharedState.CadData(Index, 14)
                            SharedState.FloorAttribute = SharedState.CadData(Index, 15)


                        ElseIf (SharedState.WorkSentakuSyile = 6 And SharedState.CadData(Index, 9) = SharedState.SentakuKaku4Count And SharedState.CadData(Index, 0) = 10 And SharedState.CadData(Index, 8) = SharedState.Kaisu And SharedState.CadData(Index, 11) <> 0) Then

                            SharedState.KaitenChk = True
                            SharedState.CadData(Index, 7) = 5
                            SharedState.CadData(Index, 10) = 4
                            SharedState.WWCoordX1 = SharedState.WCoordX1
                            SharedState.WWCoordY1 = SharedState.WCoordY1
                            SharedState.WWCoordY2 = SharedState.WCoordY2
                            SharedState.WWCoordX2 = SharedState.WCoordX2

                            SharedState.KoyaTakasa = SharedState.CadData(Index, 5)

                        End If
                    Next

                    属性編集ToolStripMenuItem.Enabled = True
                    SharedState.SentakuZumiChk = True
                    Kaku4Selected = True
                End If
            End If
        End If
        ' Triangles are searched whenever no four-sided shape was chosen, which includes every
        ' click in WorkStyle 110.
        If Not Kaku4Selected Then
            SharedState.Situmei2 = ""
            Call SelectTriangleAtClick()
            If SharedState.SentakuKaku3Count > 0 Then
                ' Kaku3 rows are copied only in mode 0, and only when SelectTriangleAtClick left
                ' SentakuZumiChk set.
                If SharedState.WorkSentakuSyile = 0 And SharedState.SentakuZumiChk = True Then
                    For Index = 1 To SharedState.LineCount
                        If SharedState.CadData(Index, 9) = SharedState.SentakuKaku3Count And SharedState.CadData(Index, 0) = 5 And SharedState.CadData(Index, 8) = SharedState.Kaisu Then
                            SharedState.CadData(Index, 7) = 5
                            SharedState.CadData(Index, 10) = 4
                            SharedState.WWCoordX1 = SharedState.WCoordX1
                            SharedState.WWCoordY1 = SharedState.WCoordY1
                            SharedState.WWCoordY2 = SharedState.WCoordY2
                            SharedState.WWCoordX2 = SharedState.WCoordX2

                            SharedState.Situmei = SharedState.CadData(Index, 5)
                            SharedState.SitumeiHyoji = SharedState.CadData(Index, 14)
                            SharedState.FloorAttribute = SharedState.CadData(Index, 15)

                        End If
                    Next
                End If
            End If
        End If

        ' If SelectTriangleAtClick set SentakuZumiChk but left no count, the flag is cleared here.
        If SharedState.SentakuKaku4Count = 0 And SharedState.SentakuKaku3Count = 0 Then
            SharedState.SentakuZumiChk = False
        End If

        ' On a miss the WWCoord box is zeroed and a beep signals it.
        If SharedState.SentakuZumiChk = True Then
        Else
            SharedState.WWCoordX1 = 0
            SharedState.WWCoordY1 = 0
            SharedState.WWCoordY2 = 0
            SharedState.WWCoordX2 = 0
            Console.Beep()

        End If

    End Sub
    ''' <summary>
    ''' Does the same reset as HandleSelectionClick but only calls DrawRoomPolygons and then
    ''' triangles, relying on them to set SentakuZumiChk. It flags no rows itself and does not zero
    ''' WWCoord on a miss.
    ''' </summary>
    Private Sub HandleSelectionAlternate()

        If SharedState.Kaku3Count = 0 And SharedState.Kaku4Count = 0 Then Exit Sub

        SharedState.KaitenChk = False
        SharedState.SentakuKaku3Count = 0
        SharedState.SentakuKaku4Count = 0
        SharedState.SentakuZumiChk = False
        Call GamenSaihyoji()
        Call DrawRoomPolygons()
        ' SentakuZumiChk was cleared above, so triangles are tried only if DrawRoomPolygons did
        ' not set it.
        If SharedState.SentakuZumiChk = False Then
            SharedState.Situmei2 = ""
            Call SelectTriangleAtClick()
        End If

        If SharedState.SentakuZumiChk = True Then
        Else
            Console.Beep()

        End If
    End Sub
    ''' <summary>
    ''' Has an empty body, so a call leaves shared state and the drawing unchanged.
    ''' </summary>
    Private Sub EmptyHandler2()
    End Sub
End Class
End Namespace
