' Draws one section's plan onto the given Graphics from the shared CadData table. Segments and
' points from the section below (_sectionIndex - 1) are drawn in gray, point rows get circle or
' square markers, and the current section's segments and endpoints are drawn in red or blue. Each
' colour comes from filling SharedState.ProbeBounds, calling TyokkaKabeHantei or
' TyokkaHasiraHantei, and reading ProbeBounds(0) back, so those calls must sit between the fill
' and the read. When TaiShindanKOHO is 3, segments become 150-wide outlines instead of thick
' centre lines, and end squares and kind 9 markers are left out. The pen and brush are replaced
' often and carry over between loops, so each loop's look depends on the loops before it.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
  Inherits Form


  ''' <summary>
  ''' CadData rows run from 1 to LineCount. Column 0 holds a kind code (4, 6, 8 or 9 here) and
  ''' columns 1 to 4 hold coordinates. Column 8 holds a section value compared with _sectionIndex,
  ''' and kind 4 rows are only used when column 20 is 0.
  ''' </summary>
  Private Sub DrawDirectSupportPlan(ByVal g As Drawing.Graphics)

    Dim rect As Rectangle   '長方形

    Dim pts() As Single, i As Integer, j As Integer, ratio As Object, k As Integer


    Dim radius As Single   '半径

    Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
    Dim brush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

    ' Only indices 1 to 6 are used: 1 to 4 hold the segment's coordinates and 5 and 6 hold the
    ' scaled offset for slanted outlines.
    ReDim pts(6)


    radius = 9     '半径

    ' With no rows nothing is drawn, and both GDI objects are released before leaving.
    If SharedState.LineCount = 0 Then
      pen.Dispose()
      brush.Dispose()
      Exit Sub
    End If

    pen.Dispose()
    brush.Dispose()
    ' The gray pen and brush draw the lower section; outside mode 3 this pen stays in use until
    ' the current-section loop replaces it.
    pen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
    brush = New SolidBrush(ColorTranslator.FromOle(RGB(100, 100, 100)))

    '柱と壁の目違い
    Dim found As Integer

    ' Each lower-section kind 4 segment is first painted over with a white 20-wide line, blanking
    ' its centreline before the next loop draws the outline. This leaves the pen white, but the
    ' next loop makes a new gray pen for the same rows.
    If SharedState.TaiShindanKOHO = 3 Then
      For i = 1 To SharedState.LineCount
        If SharedState.CadData(i, 8) = _sectionIndex - 1 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then
          pen.Dispose()
          pen = New Pen(Brushes.White)
          pen.Width = 20
          For k = 1 To 4
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          g.DrawLine(pen, pts(1), pts(2), pts(3), pts(4))
        End If
      Next
    End If

    Dim dx, dy As Object
    For i = 1 To SharedState.LineCount
      If SharedState.CadData(i, 8) = _sectionIndex - 1 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then '柱
        If SharedState.TaiShindanKOHO = 3 Then
          pen.Dispose()
          pen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
          pen.Width = 40   '太線
          ' A vertical segment becomes a rectangle 150 wide centred on its x and spanning its y
          ' range; x = 1000 with y from 800 to 200 gives X 925, Y 200, Width 150, Height 600.
          If SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then   '座標が同じの場合
            rect.X = Val(SharedState.CadData(i, 1)) - 75
            rect.Y = Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4)))
            rect.Width = 150
            rect.Height = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))))
            g.DrawRectangle(pen, rect)
          ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then  '座標が同じの場合
            rect.X = Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3)))
            rect.Y = Val(SharedState.CadData(i, 2)) - 75
            rect.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))))
            rect.Height = 150
            g.DrawRectangle(pen, rect)
          Else
            ' This branch is reached only when both x and y differ, so the length is never zero.
            ' Ratio scales (dx, dy) down to length 75, and (pts(6), -pts(5)) is the perpendicular
            ' of that length. For dx 300 and dy 400: length 500, ratio 0.15, pts(5) 45, pts(6) 60,
            ' giving an offset of (60, -45), which is 75 long.
            dx = Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))    'ｘ座標成分
            dy = Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))    'ｙ座標成分
            ratio = 75 / (Math.Sqrt(dx ^ 2 + dy ^ 2))    '比
            For k = 1 To 4   '座標データセット
              pts(k) = Val(SharedState.CadData(i, k))
            Next
            pts(5) = dx * ratio        'ｘの割り数値
            pts(6) = dy * ratio        'ｙの割り数値

            ' Two long sides, 75 either side of the centreline, plus two end caps close a band 150
            ' wide.
            g.DrawLine(pen, pts(1) + pts(6), pts(2) - pts(5), pts(3) + pts(6), pts(4) - pts(5))
            g.DrawLine(pen, pts(1) - pts(6), pts(2) + pts(5), pts(3) - pts(6), pts(4) + pts(5))

            g.DrawLine(pen, pts(1) + pts(6), pts(2) - pts(5), pts(1) - pts(6), pts(2) + pts(5))
            g.DrawLine(pen, pts(3) + pts(6), pts(4) - pts(5), pts(3) - pts(6), pts(4) + pts(5))
          End If
        Else

          For k = 1 To 4   '座標データセット
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          ' Outside mode 3 the segment is an 80-wide gray line with a filled 160 by 160 square
          ' centred on each end.
          pen.Width = 80   '太線

          g.DrawLine(pen, pts(1), pts(2), pts(3), pts(4))

          g.FillRectangle(brush, pts(1) - 80, pts(2) - 80, 160, 160)
          g.FillRectangle(brush, pts(3) - 80, pts(4) - 80, 160, 160)
        End If
        Continue For
      ElseIf SharedState.CadData(i, 8) = _sectionIndex - 1 And SharedState.CadData(i, 0) = 6 Then
        ' In mode 3, lower-section kind 6 rows are not drawn at all.
        If SharedState.TaiShindanKOHO = 3 Then
          Continue For
        End If
        For k = 1 To 2   '座標データセット
          pts(k) = Val(SharedState.CadData(i, k))
        Next
        g.FillRectangle(brush, pts(1) - 80, pts(2) - 80, 160, 160)
      End If
    Next

    ' Kind 8 rows are taken from every section, since column 8 is not tested. The pen is gray here
    ' in every mode, because the outline loop recreates the gray pen for each row the white pass
    ' touched.
    For i = 1 To SharedState.LineCount
      If SharedState.CadData(i, 0) = 8 Then  '点
        ' For section 3, a circle is drawn only if some section 3 kind 4 endpoint or kind 6 point
        ' lies within SakuzuGosa of this point in both x and y, bounds included. With SakuzuGosa
        ' 10 and a point at (500, 500), an endpoint at (505, 492) matches. Found is reset for each
        ' point.
        If _sectionIndex = 3 Then
          found = 0
          For j = 1 To SharedState.LineCount
            If SharedState.CadData(j, 8) = 3 And SharedState.CadData(j, 0) = 4 And _
              SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
              SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
              SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
              SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
              found = 1
            ElseIf SharedState.CadData(j, 8) = 3 And SharedState.CadData(j, 0) = 4 And _
              SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
              SharedState.CadData(j, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
              SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
              SharedState.CadData(j, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
              found = 1
            ElseIf SharedState.CadData(j, 8) = 3 And SharedState.CadData(j, 0) = 6 And _
            SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
            SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And _
            SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
            SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
              found = 1
            End If
          Next
          If found = 1 Then
            For k = 1 To 2   '座標データセット
              pts(k) = Val(SharedState.CadData(i, k))
            Next
            pen.Width = 20   '太線
            ' The circle has radius 250 and is centred on the point.
            g.DrawEllipse(pen, pts(1) - 250, pts(2) - 250, 500, 500)
          End If
        Else
          For k = 1 To 2   '座標データセット
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          pen.Width = 20   '太線
          g.DrawEllipse(pen, pts(1) - 250, pts(2) - 250, 500, 500)
        End If
      End If
    Next

    ' Lower-section kind 9 points get a 560 by 560 outlined square, except in mode 3.
    If SharedState.TaiShindanKOHO <> 3 Then
      For i = 1 To SharedState.LineCount
        If SharedState.CadData(i, 8) = _sectionIndex - 1 And SharedState.CadData(i, 0) = 9 Then   '点
          For k = 1 To 2   '座標データセット
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          pen.Width = 20   '太線
          g.DrawRectangle(pen, pts(1) - 280, pts(2) - 280, 560, 560)
        End If
      Next
    End If

    ' In mode 3 the current section's kind 4 segments are blanked in white first, just as the
    ' lower ones were.
    If SharedState.TaiShindanKOHO = 3 Then
      For i = 1 To SharedState.LineCount
        If SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then '通り芯
          pen.Dispose()
          pen = New Pen(Brushes.White)
          pen.Width = 20
          For k = 1 To 4
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          g.DrawLine(pen, pts(1), pts(2), pts(3), pts(4))
        End If
      Next
    End If
    For i = 1 To SharedState.LineCount
      If SharedState.CadData(i, 8) = _sectionIndex And _
        SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then '通り芯
        ' ProbeBounds(0) is reset to 0 for every row, so a previous row's result never carries
        ' over, and the section goes in slot 5.
        SharedState.ProbeBounds(0) = 0
        SharedState.ProbeBounds(5) = _sectionIndex
        ' Horizontal and vertical segments are ordered so that the start has the smaller x or y;
        ' (800,100)-(200,100) is passed as start (200,100) and end (800,100). Slanted or
        ' zero-length rows skip the call and stay red.
        If SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And _
          SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
          SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)   '始点Ｙ
          SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)   '終点Ｘ
          SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)   '終点Ｙ
          SharedState.TyokkaKabeHantei()
        ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And _
          SharedState.CadData(i, 3) < SharedState.CadData(i, 1) Then
          SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)   '始点Ｙ
          SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)   '終点Ｘ
          SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)   '終点Ｙ
          SharedState.TyokkaKabeHantei()
        ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And _
          SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
          SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)   '始点Ｙ
          SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)   '終点Ｘ
          SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)   '終点Ｙ
          SharedState.TyokkaKabeHantei()
        ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And _
          SharedState.CadData(i, 4) < SharedState.CadData(i, 2) Then
          SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)   '始点Ｙ
          SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)   '終点Ｘ
          SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)   '終点Ｙ
          SharedState.TyokkaKabeHantei()
        End If


        pen.Dispose()
        ' Red if ProbeBounds(0) is still 0 after the call, blue for any other value.
        If SharedState.ProbeBounds(0) = 0 Then
          pen = New Pen(Brushes.Red)
        Else
          pen = New Pen(Brushes.Blue)
        End If


        If SharedState.TaiShindanKOHO = 3 Then
          pen.Width = 40   '太線
          If SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then   '座標が同じの場合
            rect.X = Val(SharedState.CadData(i, 1)) - 75
            rect.Y = Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4)))
            rect.Width = 150
            rect.Height = Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))))
            g.DrawRectangle(pen, rect)
          ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then  '座標が同じの場合
            rect.X = Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3)))
            rect.Y = Val(SharedState.CadData(i, 2)) - 75
            rect.Width = Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))))
            rect.Height = 150
            g.DrawRectangle(pen, rect)
          Else
            dx = Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))    'ｘ座標成分
            dy = Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))    'ｙ座標成分
            ratio = 75 / (Math.Sqrt(dx ^ 2 + dy ^ 2))    '比
            For k = 1 To 4   '座標データセット
              pts(k) = Val(SharedState.CadData(i, k))
            Next
            pts(5) = dx * ratio        'ｘの割り数値
            pts(6) = dy * ratio        'ｙの割り数値

            g.DrawLine(pen, pts(1) + pts(6), pts(2) - pts(5), pts(3) + pts(6), pts(4) - pts(5))
            g.DrawLine(pen, pts(1) - pts(6), pts(2) + pts(5), pts(3) - pts(6), pts(4) + pts(5))

            g.DrawLine(pen, pts(1) + pts(6), pts(2) - pts(5), pts(1) - pts(6), pts(2) + pts(5))
            g.DrawLine(pen, pts(3) + pts(6), pts(4) - pts(5), pts(3) - pts(6), pts(4) + pts(5))

          End If

        Else
          ' Outside mode 3 the segment is a 100-wide line with no end squares here; its ends are
          ' marked by the last loop.
          pen.Width = 100   '太線
          For k = 1 To 4   '座標データセット
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          g.DrawLine(pen, pts(1), pts(2), pts(3), pts(4))
        End If


      End If
    Next

    ' Mode 3 draws no endpoint squares for the current section.
    If SharedState.TaiShindanKOHO = 3 Then
    Else
      For i = 1 To SharedState.LineCount
        If SharedState.CadData(i, 8) = _sectionIndex And _
          (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then   '通り芯
          ' The start point of each kind 4 or kind 6 row is probed alone, with the end slots
          ' zeroed.
          SharedState.ProbeBounds(0) = 0
          SharedState.ProbeBounds(5) = _sectionIndex
          SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)   '始点Ｙ
          SharedState.ProbeBounds(3) = 0   '終点Ｘ
          SharedState.ProbeBounds(4) = 0   '終点Ｙ
          ' The brush is released before the call and a new one is made after it, so the red or
          ' blue choice always gets a fresh brush.
          brush.Dispose()

          SharedState.TyokkaHasiraHantei()


          If SharedState.ProbeBounds(0) = 0 Then
            brush = New SolidBrush(Color.Red)
          Else
            brush = New SolidBrush(Color.Blue)
          End If

          For k = 1 To 2   '座標データセット
            pts(k) = Val(SharedState.CadData(i, k))
          Next
          g.FillRectangle(brush, pts(1) - 100, pts(2) - 100, 200, 200)
        End If


        ' Kind 4 rows also get a second square at their end point (columns 3 and 4), so a segment
        ' ends up with one square at each end while a kind 6 row has one.
        If SharedState.CadData(i, 8) = _sectionIndex And _
          SharedState.CadData(i, 0) = 4 Then  '通り芯
          SharedState.ProbeBounds(0) = 0
          SharedState.ProbeBounds(5) = _sectionIndex

          SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)   '始点Ｘ
          SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)   '始点Ｙ
          SharedState.ProbeBounds(3) = 0   '終点Ｘ
          SharedState.ProbeBounds(4) = 0   '終点Ｙ
          brush.Dispose()

          SharedState.TyokkaHasiraHantei()


          If SharedState.ProbeBounds(0) = 0 Then
            brush = New SolidBrush(Color.Red)
          Else
            brush = New SolidBrush(Color.Blue)
          End If

          For k = 1 To 2   '座標データセット
            ' End coordinates are rounded down with Int here, while the start square above uses
            ' the Val values unrounded.
            pts(k) = Int(Val(SharedState.CadData(i, k + 2)))
          Next
          g.FillRectangle(brush, pts(1) - 100, pts(2) - 100, 200, 200)
        End If
      Next
    End If
    ' The last pen and brush made in the loops are released here.
    pen.Dispose()
    brush.Dispose()
  End Sub
End Class
End Namespace
