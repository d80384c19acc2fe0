' Updates this form's reference point and length text boxes from the shared selection corners
' (WWCoordX1/Y1, WWCoordX2/Y2) and marks the point with circles drawn straight onto the main CAD
' board. RefreshOverlay first may draw a white circle at the point already in the base text boxes,
' depending on whether the selection has changed since the last call. It then writes new lengths
' and a base point chosen by SharedState.Kijunten, reads that point back and draws a blue circle
' there. The fields _itemNineteen and _itemsSeven carry the last seen work line and corners from
' one call to the next.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents radioCount10v As System.Windows.Forms.RadioButton

    Private Sub RefreshOverlay()

        ' Because And binds tighter than Or, this exits whenever SentakuKaku3Count is nonzero, or
        ' when SentakuKaku4Count is nonzero and KaitenChk is set.
        If SharedState.SentakuKaku3Count <> 0 Or SharedState.SentakuKaku4Count <> 0 And SharedState.KaitenChk = True Then
            Exit Sub
        End If
        ' pt(1) and pt(2) hold the circle centre in world units.
        Dim pt(2) As Integer
        ' Set when the selection corners match the cached ones; it later stops the blue circle
        ' from being drawn.
        Dim itemsSevenSame As Boolean = False

        '起点座標と配置ポイントの表示（丸）
        Dim myPen As New Pen(ColorTranslator.FromOle(RGB(245, 255, 255)))
        Try
        ' The Graphics object lives in a field so that the next call can dispose it here; drawing
        ' made through CreateGraphics is not kept and is lost when the board repaints.
        If _graphics IsNot Nothing Then _graphics.Dispose()
        _graphics = My.Forms.maincad.main_bord.CreateGraphics()
        _canvasWidth = My.Forms.maincad.main_bord.Width
        _canvasHeight = My.Forms.maincad.main_bord.Height
        ' Moves the origin to the board centre, shifted by a fraction of the board size. For
        ' example, a width of 800 with GentenX 0.1 puts X zero at 400 + 80 = 480 pixels.
        _graphics.TranslateTransform(_canvasWidth / 2 + _canvasWidth * SharedState.GentenX, _canvasHeight / 2 + _canvasHeight * SharedState.GentenY)
        ' The negative Y scale makes world Y point up. The scale also applies to pen width and
        ' ellipse sizes.
        _graphics.ScaleTransform(SharedState.scaleFactor, -SharedState.scaleFactor)
        ' Val reads the leading number and gives 0 for text that is not numeric. Int rounds down,
        ' so "12.7" gives 12 and "-3.5" gives -4.
        pt(1) = Int(Val(TextXCoordBase.Text))
        pt(2) = Int(Val(TextYCoordBase.Text))

        myPen.Width = 50

        If SharedState.WorkSentakuSyile = 1 Then

            ' In work line mode, a change of work line is only recorded, and no white circle is
            ' drawn on that call.
            If SharedState.WWorkLine <> _itemNineteen Then
                _itemNineteen = SharedState.WWorkLine
            ElseIf TextXCoordBase.Text <> Format((SharedState.WWCoordX1 + SharedState.WWCoordX2) / 2, Messages.idb()) Or TextYCoordBase.Text <> Format((SharedState.WWCoordY1 + SharedState.WWCoordY2) / 2, Messages.idb()) Then
                myPen.Dispose()
                myPen = New Pen(ColorTranslator.FromOle(RGB(255, 255, 255)))
                myPen.Width = 50
                ' The rectangle is the centre minus 50 with a size of 100, so this is a circle of
                ' radius 50 around pt. For example, pt (1000, 2000) gives the rectangle (950,
                ' 1950, 100, 100).
                _graphics.DrawEllipse(myPen, pt(1) - 5 * 10, pt(2) - 5 * 10, 10 * 10, 10 * 10)
            End If

        ElseIf SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then

            ' Compares the current corners with the cached copy in elements 1 to 4. If they
            ' differ, the cache is refreshed; if they match, a white circle is drawn at the old
            ' base point.
            If _itemsSeven(1) <> SharedState.WWCoordX1 Or _itemsSeven(2) <> SharedState.WWCoordX2 Or _itemsSeven(3) <> SharedState.WWCoordY1 Or _itemsSeven(4) <> SharedState.WWCoordY2 Then
                _itemsSeven(1) = SharedState.WWCoordX1
                _itemsSeven(2) = SharedState.WWCoordX2
                _itemsSeven(3) = SharedState.WWCoordY1
                _itemsSeven(4) = SharedState.WWCoordY2
            Else
                itemsSevenSame = True
                myPen.Dispose()
                myPen = New Pen(ColorTranslator.FromOle(RGB(255, 255, 255)))
                myPen.Width = 50
                _graphics.DrawEllipse(myPen, pt(1) - 5 * 10, pt(2) - 5 * 10, 10 * 10, 10 * 10)
            End If

        End If


        ' Lengths are always the absolute corner differences. Kijunten picks which point of the
        ' corner box becomes the base. For example, with X1=0, X2=2000, Y1=0 and Y2=1000, case 0
        ' gives lengths 2000 and 1000 and a base of (1000, 500). A value outside 0 to 8 leaves the
        ' text boxes unchanged.
        Select Case SharedState.Kijunten

            Case 0
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format((SharedState.WWCoordX1 + SharedState.WWCoordX2) / 2, Messages.idb())
                TextYCoordBase.Text = Format((SharedState.WWCoordY1 + SharedState.WWCoordY2) / 2, Messages.idb())
            Case 1
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format((SharedState.WWCoordX1 + SharedState.WWCoordX2) / 2, Messages.idb())
                TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
            Case 2

                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format((SharedState.WWCoordX1 + SharedState.WWCoordX2) / 2, Messages.idb())
                TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
            Case 3
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                TextYCoordBase.Text = Format((SharedState.WWCoordY1 + SharedState.WWCoordY2) / 2, Messages.idb())
            Case 4

                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                TextYCoordBase.Text = Format((SharedState.WWCoordY1 + SharedState.WWCoordY2) / 2, Messages.idb())
            Case 5
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
            Case 6
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                ' Each comparison is evaluated left to right, and And and Or do not short-circuit.
                ' So CadData(WWorkLine, 0) is read even in mode 6, which means WWorkLine must be a
                ' valid row index here.
                If (SharedState.WorkSentakuSyile = 0 = True And SharedState.CadData(SharedState.WWorkLine, 0) <> 1) Or (SharedState.WorkSentakuSyile = 6) Then
                    If SharedState.WWorkLine <> 0 Then
                        TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
                    Else
                        TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
                    End If
                Else
                    ' Picks the corner with the smaller Y. On a tie it takes (X2, Y2).
                    If SharedState.WWCoordY2 > SharedState.WWCoordY1 Then
                        TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
                    Else
                        TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
                    End If
                End If

            Case 7
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
            Case 8
                TextXDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordX1 - SharedState.WWCoordX2), Messages.idb())
                TextYDirectionLength.Text = Format(Math.Abs(SharedState.WWCoordY1 - SharedState.WWCoordY2), Messages.idb())

                If (SharedState.WorkSentakuSyile = 0 = True And SharedState.CadData(SharedState.WWorkLine, 0) <> 1) Or (SharedState.WorkSentakuSyile = 6) Then
                    If SharedState.WWorkLine <> 0 Then
                        TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
                    Else
                        TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
                    End If
                Else
                    ' Picks the corner with the larger Y. On a tie it takes (X1, Y1).
                    If SharedState.WWCoordY2 > SharedState.WWCoordY1 Then
                        TextXCoordBase.Text = Format(SharedState.WWCoordX2, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY2, Messages.idb())
                    Else
                        TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                        TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())
                    End If
                End If

        End Select

        ' Clears the offset and change boxes to the value returned by Messages.idb(), so that no
        ' earlier adjustment is carried over to the new base point.
        TextXCoordOffset.Text = Messages.idb()
        TextYCoordOffset.Text = Messages.idb()
        TextXDirectionChange.Text = Messages.idb()
        TextYDirectionChange.Text = Messages.idb()
        Text斜め軸増減.Text = Messages.idb()


        myPen.Dispose()
        myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
        ' Reads the point just written by the Select Case, so the blue circle marks the new base
        ' point rather than the old one.
        pt(1) = Int(Val(TextXCoordBase.Text))
        pt(2) = Int(Val(TextYCoordBase.Text))

        myPen.Width = 50

        If SharedState.WorkSentakuSyile = 1 Then

            ' In work line mode, the blue circle is drawn only when the base point is not the
            ' midpoint. In practice this means a Kijunten other than 0.
            If TextXCoordBase.Text <> Format((SharedState.WWCoordX1 + SharedState.WWCoordX2) / 2, Messages.idb()) Or TextYCoordBase.Text <> Format((SharedState.WWCoordY1 + SharedState.WWCoordY2) / 2, Messages.idb()) Then
                If SharedState.KaitenChk = True Then
                    ' Exit Sub inside Try still runs the Finally block, so the pen is disposed on
                    ' this path too.
                    Exit Sub
                End If
                _graphics.DrawEllipse(myPen, pt(1) - 5 * 10, pt(2) - 5 * 10, 10 * 10, 10 * 10)
            End If

        Else

            ' Only modes 0 and 6 continue past this point to the blue circle.
            If SharedState.WorkSentakuSyile <> 0 And SharedState.WorkSentakuSyile <> 6 Then
                Exit Sub
            End If

            If itemsSevenSame Then
                Exit Sub
            End If

            If SharedState.KaitenChk = True Then
                Exit Sub
            End If

            _graphics.DrawEllipse(myPen, pt(1) - 5 * 10, pt(2) - 5 * 10, 10 * 10, 10 * 10)


        End If

        Finally
            ' Runs on every exit, including the early ones. _graphics is not disposed here; it
            ' stays open until the next call replaces it.
            myPen.Dispose()
        End Try
    End Sub
End Class
End Namespace
