' Draws the stored content of one CAD cell and finishes a selection gesture. DrawCellContent reads
' row _hitSegmentIndex of SavedCadData: columns 1–4 give the corners, 9 a caption, 10 and 15
' decide whether anything is drawn, and 11 picks the diagonals and a second label.
' RefreshSelection records the gesture's end point, routes work by the drawing and selection
' state, and always redraws the screen.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Row of SavedCadData that DrawCellContent renders; it must be set before each call.
    ''' </summary>
    Private _hitSegmentIndex As Integer

    Private Sub DrawCellContent()
        Dim xp(4) As Integer
        Dim ptn1 As Drawing2D.HatchBrush
        Dim ptn2 As Drawing2D.HatchBrush
        Dim zpen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(255, 255, 230)))
        Dim zFont As Font
        Dim fntSize As Integer
        Dim zBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 255, 230)))
        ptn1 = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, ColorTranslator.FromOle(RGB(255, 153, 204)), ColorTranslator.FromOle(RGB(255, 255, 230)))
        ptn2 = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, ColorTranslator.FromOle(RGB(255, 153, 204)), ColorTranslator.FromOle(RGB(255, 255, 230)))
        Dim stRect As Rectangle
        Dim ty As Single
        Dim tx As Single
        Dim stringFormat As System.Drawing.StringFormat
        Dim mString1 As System.Drawing.SizeF

        '文字埋め込み用
        Dim mStr As String = ""
        '原点文字　描画
        fntSize = 200
        ' The font shrinks as the scale grows so that text keeps a steady screen size: at
        ' scaleFactor 0.08 the size is Fix(200*0.04/0.08) = 100, and at 0.04 or below it stays
        ' 200.
        If (SharedState.scaleFactor > 0.04) Then
            fntSize = Fix(fntSize * 0.04 / SharedState.scaleFactor)
        End If
        zFont = New System.Drawing.Font(Messages.FontName(), fntSize, FontStyle.Regular)
        stringFormat = New System.Drawing.StringFormat
        Try

        ' xp uses indexes 1 to 4 only, matching the data columns, and xp(0) stays unused.
        For fo1 As Integer = 1 To 4
            xp(fo1) = Int(Val(SavedCadData(_hitSegmentIndex, fo1)))
        Next fo1
        ' Every Exit Sub inside the Try still runs the Finally block, so the GDI objects are
        ' disposed on each early return.
        If SavedCadData(_hitSegmentIndex, 15) > 0 Then Exit Sub

        '原点文字描画
        If SavedCadData(_hitSegmentIndex, 10) = 0 Then
            Exit Sub
        End If

        '背景マスキング
        stRect.X = xp(1)
        stRect.Y = xp(2)
        stRect.Width = Math.Abs(xp(3) - xp(1))
        stRect.Height = Math.Abs(xp(4) - xp(2))
        _drawGraphics.FillRectangle(System.Drawing.Brushes.Gainsboro, stRect)
        mStr = SavedCadData(_hitSegmentIndex, 9)
        ' This flips the y axis so text is not drawn upside down. A second identical call restores
        ' the transform, because two flips multiply back to the identity.
        _drawGraphics.ScaleTransform(1.0, -1.0)
        mString1 = _graphics.MeasureString(mStr, zFont, 4000, stringFormat)
        tx = Int((Val(SavedCadData(_hitSegmentIndex, 1)) + Val(SavedCadData(_hitSegmentIndex, 3))) / 2) - Math.Round((mString1.Width / 2), 0)
        ' In the flipped space, y = -midY - h puts the caption's box between midY and midY + h in
        ' world units. For example, corners 0 and 100 with a text height of 20 give a box from 50
        ' to 70.
        ty = -Int((Val(SavedCadData(_hitSegmentIndex, 2)) + Val(SavedCadData(_hitSegmentIndex, 4))) / 2) - Math.Round((mString1.Height), 0)
        _drawGraphics.DrawString(mStr, zFont, System.Drawing.Brushes.Black, tx, ty)
        _drawGraphics.ScaleTransform(1.0, -1.0)

        ' Codes 1, 4 and 7 draw one diagonal, 2, 5 and 8 the other, and 3, 6 and 9 both. Codes
        ' 1–3, 4–6 and 7–9 pick the three labels in turn. For other nonzero codes mStr keeps the
        ' caption, which is then drawn a second time.
        Select Case SavedCadData(_hitSegmentIndex, 11)
            Case 0
                Exit Sub
            Case 1
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                mStr = Messages.LineLabel1()
            Case 2
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel1()
            Case 3
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel1()
            Case 4
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                mStr = Messages.LineLabel2()
            Case 5
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel2()
            Case 6
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel2()
            Case 7
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                mStr = Messages.LineLabel3()
            Case 8
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel3()
            Case 9
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(2), xp(3), xp(4))
                _drawGraphics.DrawLine(System.Drawing.Pens.Black, xp(1), xp(4), xp(3), xp(2))
                mStr = Messages.LineLabel3()
        End Select

        '原点大線描画用文字描画
        _drawGraphics.ScaleTransform(1.0, -1.0)
        mString1 = _graphics.MeasureString(mStr, zFont, 4000, stringFormat)
        tx = Int((Val(SavedCadData(_hitSegmentIndex, 1)) + Val(SavedCadData(_hitSegmentIndex, 3))) / 2) - Math.Round((mString1.Width / 2), 0)
        ' Adding the height places this label between midY - 2h and midY - h in world units, on
        ' the opposite side of the midpoint from the caption.
        ty = -Int((Val(SavedCadData(_hitSegmentIndex, 2)) + Val(SavedCadData(_hitSegmentIndex, 4))) / 2) + Math.Round((mString1.Height), 0)
        _drawGraphics.DrawString(mStr, zFont, System.Drawing.Brushes.Black, tx, ty)
        _drawGraphics.ScaleTransform(1.0, -1.0)

        Exit Sub
        Finally
            zFont.Dispose()
            stringFormat.Dispose()
            zpen.Dispose()
            zBrush.Dispose()
            ptn1.Dispose()
            ptn2.Dispose()
        End Try

    End Sub
    Private Sub OnReservedEvent()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Ends a press: the end point comes from ClickX and BaseOffset. While drawing, mode 3 checks
    ''' hits unless WorkStyle is 110 and always collects data, and other modes update the selection.
    ''' Outside drawing, the selection radio button is reset.
    ''' </summary>
    Private Sub RefreshSelection()
        SharedState.bDown = False
        XEnd = ClickX
        YEnd = BaseOffset
        If SharedState.drawFlag = True Then
            If SharedState.WorkSentakuSyile = 3 Then
                If SharedState.WorkStyle <> 110 Then
                    CheckHitsAndConfirm()
                End If
                CollectSankakuData()
            Else
                UpdateSelection()
            End If
        Else
            RadioButton選択.Checked = True
        End If
        ' Runs on every path, so the screen reflects whatever the branches above changed.
        GamenSaihyoji()
        Exit Sub
    End Sub
End Class
End Namespace
