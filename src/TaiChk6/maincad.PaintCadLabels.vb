' Finds which opening on the current floor contains the point (ClickX, BaseOffset) and then
' highlights, labels or lifts out that opening. For each opening number from 1 to Kaku4Count, the
' first two matching CadData rows give its rectangle and its label. On the first opening that
' contains the point, the work mode decides what happens. In mode 6 the opening is selected by
' storing its number. In any other mode its rows are copied into SavedCadData and cleared. The
' rectangle is then filled white (mode 1) or pink with a magenta outline and a centred label
' (modes 6, 4 and 5). The method sets SentakuKaku4Count and _pendingLineCount for the code that
' runs after it.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form
#Region " 開口部を調査して、サッシを表示する "

    ''' <summary>
    ''' Label of the opening currently being tested. It is overwritten by the second matching row of
    ''' each opening that has one, so when drawing starts it always holds the clicked opening's
    ''' text.
    ''' </summary>
    Dim _labelText2 As String

    ''' <summary>
    ''' Stops at the first opening that contains the point. Later openings are not tested, even if
    ''' they overlap it.
    ''' </summary>
    Private Sub PaintCadLabels()
        '--------------------------------------------------------------------
        'サッシの名称を付加する
        '--------------------------------------------------------------------
        Dim j, i, cc As Integer
        Dim MyRectangle As Rectangle
        Dim ff1 As System.Drawing.Font
        Dim i4 As Integer
        Dim i2 As Integer
        Dim kakutyouCount As Integer

        'サッシの名称を示す文字のポイント値

        cc = 250
        '１：５０の時は，１
        'スケールを小さくした時は，スケールに比例して小さくする
        If SharedState.scaleFactor > 0.04 Then
            ' The text size shrinks in proportion once the scale goes past 0.04. For example,
            ' scaleFactor 0.08 gives Fix(250*0.04/0.08) = 125; at 0.04 or below it stays 250.
            cc = Fix(cc * 0.04 / SharedState.scaleFactor)
        End If


        ' This font, the string format, the brush and the pen are disposed on both exits: the hit
        ' return and the end of the loop.
        ff1 = New System.Drawing.Font(Messages.ә(), cc, FontStyle.Regular)

        Dim sf As New StringFormat
        ' The pen and brush are disposed and replaced before each drawing step that uses them, so
        ' their starting colours show in none of the paths here.
        Dim myPen11 As New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))               '紺
        Dim MyBrush1 As New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))
        Dim sizeF As SizeF
        Dim sixX, sixY As Single
        Dim x1, y1, x2, y2 As Object
        Dim kaikouNo As Object

        ' These are Object so they can take the SharedState coordinates as they are. They are read
        ' back through Val when the rectangle is built.
        x1 = 0
        x2 = 0
        y1 = 0
        y2 = 0

        ' Each pass resets i, which counts matching rows for this opening: 0 means none, 1 means
        ' the first row was found, 2 means the rectangle is complete.
        For i4 = 1 To SharedState.Kaku4Count
            i = 0
            For j = 1 To SharedState.LineCount

                ' A row belongs to opening i4 only if it is on the current floor (column 8 =
                ' Kaisu), has column 11 = 0, and has record type 2 in selection mode 0 or type 10
                ' in selection mode 6.
                If (SharedState.WorkSentakuSyile = 0) And (SharedState.CadData(j, 9) = i4) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 2) And (SharedState.CadData(j, 11) = 0) Then
                    ' The first row supplies the start corner X1, Y1 and the far Y2. X2 is taken
                    ' from the second row.
                    If i = 0 Then
                        SharedState.WCoordX1 = SharedState.CadData(j, 1)
                        SharedState.WCoordY1 = SharedState.CadData(j, 2)
                        SharedState.WCoordY2 = SharedState.CadData(j, 4)
                        i = 1
                    ElseIf i = 1 Then
                        i = 2
                        '２枚目以降の指定の場合、始点を見て、終点位置を決める
                        SharedState.WCoordX2 = SharedState.CadData(j, 3)
                        ' If the second row's column 3 equals X1, its column 1 is used instead, so
                        ' the rectangle does not collapse to zero width.
                        If SharedState.WCoordX2 = SharedState.WCoordX1 Then
                            SharedState.WCoordX2 = SharedState.CadData(j, 1)
                        End If
                        ' In mode 0 the raw column 5 value becomes the label, and column 14 goes
                        ' to SitumeiHyoji.
                        _labelText2 = CStr(SharedState.CadData(j, 5))
                        SharedState.SitumeiHyoji = SharedState.CadData(j, 14)
                        ' Only the first two matching rows are read. Any further rows for the same
                        ' opening do not change its rectangle.
                        Exit For
                    End If

                ElseIf (SharedState.WorkSentakuSyile = 6) And (SharedState.CadData(j, 9) = i4) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 10) And (SharedState.CadData(j, 11) = 0) Then
                    If i = 0 Then
                        SharedState.WCoordX1 = SharedState.CadData(j, 1)
                        SharedState.WCoordY1 = SharedState.CadData(j, 2)
                        SharedState.WCoordY2 = SharedState.CadData(j, 4)
                        i = 1
                    ElseIf i = 1 Then
                        i = 2
                        '２枚目以降の指定の場合、始点を見て、終点位置を決める
                        SharedState.WCoordX2 = SharedState.CadData(j, 3)
                        If SharedState.WCoordX2 = SharedState.WCoordX1 Then
                            SharedState.WCoordX2 = SharedState.CadData(j, 1)
                        End If
                        ' In mode 6 the label is column 5 formatted with the pattern from
                        ' Messages.ihk().
                        _labelText2 = Format(SharedState.CadData(j, 5), Messages.ihk())
                        Exit For
                    End If
                End If
            Next

            ' An opening with fewer than two matching rows is skipped entirely.
            If i = 2 Then

                'ここで、名称を表示する

                If SharedState.WCoordX1 < SharedState.WCoordX2 Then
                    ' The corners are ordered so that x1 ≤ x2 and y1 ≤ y2, whichever way the rows
                    ' were drawn.
                    x1 = SharedState.WCoordX1
                    x2 = SharedState.WCoordX2
                Else
                    x2 = SharedState.WCoordX1
                    x1 = SharedState.WCoordX2
                End If

                If SharedState.WCoordY1 < SharedState.WCoordY2 Then
                    y1 = SharedState.WCoordY1
                    y2 = SharedState.WCoordY2
                Else
                    y2 = SharedState.WCoordY1
                    y1 = SharedState.WCoordY2
                End If

                ' The test uses strict inequalities, so a point exactly on an edge counts as
                ' outside.
                If x1 < ClickX And ClickX < x2 And y1 < BaseOffset And BaseOffset < y2 Then
                    If SharedState.WorkStyle = 6 Then

                        ' In mode 6 the opening is only selected; its rows are left in CadData.
                        SharedState.SentakuKaku4Count = i4
                        If SharedState.SentakuKaku4Count = 1 Then
                            i2 = 0

                            ' For opening 1, CadData is checked for any matching row with number
                            ' 1. If one exists the selection stays 1; otherwise it moves to
                            ' Kaku4Count.
                            For j = 1 To SharedState.LineCount

                                ''画面上の開口を操作する。

                                If (SharedState.WorkSentakuSyile = 0) And (SharedState.CadData(j, 9) = 1) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 2) And (SharedState.CadData(j, 11) = 0) Then
                                    i2 = 1

                                ElseIf (SharedState.WorkSentakuSyile = 6) And (SharedState.CadData(j, 9) = 1) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 10) And (SharedState.CadData(j, 11) = 0) Then
                                    i2 = 1

                                End If
                            Next

                            If i2 = 1 Then
                                SharedState.SentakuKaku4Count = 1
                            Else
                                SharedState.SentakuKaku4Count = SharedState.Kaku4Count
                            End If

                        End If

                    Else

                        ' In every mode other than 6, the opening's rows are moved out of CadData.
                        ' Opening 1 goes through the same check as above to decide which number is
                        ' moved.
                        kaikouNo = i4
                        If kaikouNo = 1 Then
                            i2 = 0

                            For j = 1 To SharedState.LineCount

                                ''画面上の開口を操作する。

                                If (SharedState.WorkSentakuSyile = 0) And (SharedState.CadData(j, 9) = 1) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 2) And (SharedState.CadData(j, 11) = 0) Then
                                    i2 = 1

                                ElseIf (SharedState.WorkSentakuSyile = 6) And (SharedState.CadData(j, 9) = 1) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 10) And (SharedState.CadData(j, 11) = 0) Then
                                    i2 = 1

                                End If
                            Next

                            If i2 = 1 Then
                                kaikouNo = 1

                            Else
                                kaikouNo = SharedState.Kaku4Count

                            End If
                        End If

                        ' kakutyouCount numbers the saved rows from 1, so SavedCadData rows
                        ' 1..kakutyouCount hold this opening's data after the loop.
                        kakutyouCount = 0
                        For j = 1 To SharedState.LineCount

                            If (SharedState.WorkSentakuSyile = 0) And (SharedState.CadData(j, 9) = kaikouNo) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 2) And (SharedState.CadData(j, 11) = 0) Then
                                ''同じ開口なら，開口・建具データを退避
                                kakutyouCount = kakutyouCount + 1
                                For i = 0 To 79
                                    ' All 80 columns (0 to 79) are copied, then the source row is
                                    ' zeroed. A zeroed row has type 0, so it no longer matches any
                                    ' filter here.
                                    SavedCadData(kakutyouCount, i) = SharedState.CadData(j, i)
                                    SharedState.CadData(j, i) = 0     '同じ開口・建具のデータを消す
                                Next

                            ElseIf (SharedState.WorkSentakuSyile = 6) And (SharedState.CadData(j, 9) = kaikouNo) And (SharedState.CadData(j, 8) = SharedState.Kaisu) And (SharedState.CadData(j, 0) = 10) And (SharedState.CadData(j, 11) = 0) Then
                                ''同じ開口なら，開口・建具データを退避
                                kakutyouCount = kakutyouCount + 1
                                For i = 0 To 79
                                    SavedCadData(kakutyouCount, i) = SharedState.CadData(j, i)
                                    SharedState.CadData(j, i) = 0     '同じ開口・建具のデータを消す
                                Next
                            End If
                        Next
                    End If


                    ' The ordered corners are written back, so SharedState holds a normalised
                    ' rectangle for the code that runs next.
                    SharedState.WCoordX1 = x1
                    SharedState.WCoordX2 = x2
                    SharedState.WCoordY1 = y1
                    SharedState.WCoordY2 = y2


                    ' The rectangle is truncated to whole units. For example, X1 = 100.7 and X2 =
                    ' 300.2 give X = 100 and Width = Int(199.5) = 199.
                    MyRectangle.X = Int(Val(SharedState.WCoordX1))      '起点のＸ座標
                    MyRectangle.Y = Int(Val(SharedState.WCoordY1))      '起点のＹ座標
                    MyRectangle.Width = Int(Math.Abs(Val(SharedState.WCoordX1) - Val(SharedState.WCoordX2)))    '幅
                    MyRectangle.Height = Int(Math.Abs(Val(SharedState.WCoordY1) - Val(SharedState.WCoordY2)))   '高さ

                    ' Mode 1 only paints the area white and draws no label.
                    If SharedState.WorkStyle = 1 Then

                        MyBrush1.Dispose()
                        MyBrush1 = New SolidBrush(System.Drawing.Color.White)

                        _graphics.FillRectangle(MyBrush1, MyRectangle)

                    ElseIf SharedState.WorkStyle = 6 Then

                        MyBrush1.Dispose()
                        MyBrush1 = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 255)))     'ピンク
                        _graphics.FillRectangle(MyBrush1, MyRectangle)

                        myPen11.Dispose()
                        myPen11 = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫

                        _graphics.DrawRectangle(myPen11, MyRectangle)

                        If SharedState.WorkSentakuSyile = 0 Then

                            ' The Y axis is flipped so the text is not drawn upside down. It is
                            ' flipped back once the text is drawn, so later drawing keeps the
                            ' original orientation.
                            _graphics.ScaleTransform(1, -1)

                            MyBrush1.Dispose()
                            MyBrush1 = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫

                            sizeF = _graphics.MeasureString(_labelText2, ff1, 3000, sf)
                            ' Centres the text on the rectangle. For example, X 100..300 with text
                            ' width 40 gives 200 - 20 = 180. Y is negated for the flipped axis: Y
                            ' 50..150 with height 20 gives -100 - 10 = -110.
                            sixX = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Math.Round(sizeF.Width / 2, 0)
                            sixY = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Math.Round(sizeF.Height / 2, 0)

                            _graphics.DrawString(_labelText2, ff1, MyBrush1, sixX, sixY)
                            _graphics.ScaleTransform(1, -1)

                        ElseIf SharedState.WorkSentakuSyile = 6 Then

                            _graphics.ScaleTransform(1, -1)

                            MyBrush1.Dispose()
                            MyBrush1 = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫
                            ' In mode 6 the width prefix is added to the field itself, which is
                            ' reassigned on the next call before it is drawn again.
                            _labelText2 = "Ｗ＝" + _labelText2
                            sizeF = _graphics.MeasureString(_labelText2, ff1, 3000, sf)
                            sixX = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Math.Round(sizeF.Width / 2, 0)
                            sixY = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Math.Round(sizeF.Height / 2, 0)
                            _graphics.DrawString(_labelText2, ff1, MyBrush1, sixX, sixY)
                            _graphics.ScaleTransform(1, -1)
                        End If

                    ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Then

                        MyBrush1.Dispose()
                        MyBrush1 = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 204, 255)))     'ピンク
                        ' Modes 4 and 5 draw the same highlight and label as mode 6, but on Canvas
                        ' instead of _graphics.
                        Canvas.FillRectangle(MyBrush1, MyRectangle)

                        myPen11.Dispose()
                        myPen11 = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫

                        Canvas.DrawRectangle(myPen11, MyRectangle)

                        If SharedState.WorkSentakuSyile = 0 Then

                            Canvas.ScaleTransform(1, -1)

                            MyBrush1.Dispose()
                            MyBrush1 = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫

                            sizeF = Canvas.MeasureString(_labelText2, ff1, 3000, sf)
                            sixX = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Math.Round(sizeF.Width / 2, 0)
                            sixY = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Math.Round(sizeF.Height / 2, 0)

                            Canvas.DrawString(_labelText2, ff1, MyBrush1, sixX, sixY)
                            Canvas.ScaleTransform(1, -1)

                        ElseIf SharedState.WorkSentakuSyile = 6 Then

                            Canvas.ScaleTransform(1, -1)

                            MyBrush1.Dispose()
                            MyBrush1 = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))     '赤紫
                            _labelText2 = "Ｗ＝" + _labelText2
                            sizeF = Canvas.MeasureString(_labelText2, ff1, 3000, sf)
                            sixX = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Math.Round(sizeF.Width / 2, 0)
                            sixY = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Math.Round(sizeF.Height / 2, 0)
                            Canvas.DrawString(_labelText2, ff1, MyBrush1, sixX, sixY)
                            Canvas.ScaleTransform(1, -1)
                        End If

                    End If

                    ' A hit sets _pendingLineCount to 4 and returns at once, so the reset below
                    ' only runs when no opening was hit.
                    _pendingLineCount = 4
                    ff1.Dispose()
                    sf.Dispose()
                    MyBrush1.Dispose()
                    myPen11.Dispose()
                    Exit Sub

                End If
            End If

        Next

        ' No opening contained the point, so the selection and the pending count are cleared.
        SharedState.SentakuKaku4Count = 0
        _pendingLineCount = 0
        ff1.Dispose()
        sf.Dispose()
        MyBrush1.Dispose()
        myPen11.Dispose()

    End Sub
#End Region
End Class
End Namespace
