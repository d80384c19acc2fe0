' Draws one page of a diagonal dimension layout onto a Graphics surface, taking all input from
' SharedState: the selected reference line NanameSinData(NTori, ...) and the CAD row table
' CadData(1..LineCount, ...). Nothing is drawn unless column 0 of that reference entry is 3.
' DrawCadPage then makes three passes over the rows. The first outlines dimension rows lying on
' the reference line in an upper band (y 500 to 3000) or a lower band (y 3300 to 6000), and for
' type 4 rows shades the span between the outlines and prints labels and cross lines. The second
' fills bars for type 8 rows, sized by which bands their neighbours occupy, and the third fills
' bars for type 9 rows. The fields _feedName, _paperName, _listItems, _printerName and
' _previewIndex carry a row's span and band from the outline step to the label step, and the
' Checkカラー印刷 box switches pens and brushes between colour and monochrome.
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form


    ''' <summary>
    ''' Renders the page onto pe using only SharedState data and the form's colour checkbox. x
    ''' positions come straight from CadData columns 1 and 3, while y positions are fixed bands
    ''' chosen by column 8: 1 for the upper band, 2 for the lower one. Every pen or brush that is
    ''' replaced is disposed first, so the objects still held at the end are the ones disposed in
    ''' the cleanup.
    ''' </summary>
    Private Sub DrawCadPage(ByVal pe As Graphics)
        Dim drawPen As Pen
        ' Starting pen; every branch that draws an outline disposes it and builds a blue or black
        ' one first.
        drawPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim fillBrush As SolidBrush
        ' Replaced before each kind of fill: grey for the type 4 span, red or black for type 8
        ' bars, and a colour or grey for type 9 bars.
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim hatch As Drawing2D.HatchBrush
        hatch = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)


        Dim i, j, k As Integer
        Dim aflg, bflg As Integer
        Dim Size1 As Single
        Size1 = 800
        Dim drawFont As Font
        ' The size 800 is in the font's default unit, so how large the text appears depends on the
        ' transform pe already carries. The same font is used both to measure and to draw the
        ' labels.
        drawFont = New Font(SharedState.InsatuFont, Size1, FontStyle.Regular)
        Dim points() As Point
        Dim rect As Rectangle
        Dim posx, posy As Single
        Dim sf As New StringFormat
        Dim textSize As SizeF
        ' pr(1) to pr(4) hold the start x, start y, end x and end y of each cross line drawn in
        ' the label step.
        Dim pr(0 To 4) As Single
        Dim tst As String
        Dim g(2) As Point
        g(0) = New Point(-3000, -3000)
        g(1) = New Point(-1000, -3000)
        g(2) = New Point(-2500, -500)
        points = g


        tst = ""
        ' From here on, any statement that raises a runtime error is skipped and execution
        ' continues with the next statement, so one bad row value does not stop the rest of the
        ' page.
        On Error Resume Next
        'ナナメ寸法図の場合-------------------------------------------------------------
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' Slope of the reference line, where columns 1 and 2 are its start x and y and columns
            ' 3 and 4 its end x and y. A CAD point (x, y) counts as on the line when y is within
            ' SakuzuGosa of (x - x1) * slope + y1. For example, reference (0,0)-(1000,500) gives
            ' slope 0.5, so x = 400 expects y = 200, and with SakuzuGosa 10 the tests accept 190
            ' to 210.
            Dim 打込寸法直線基本 As Single '打込基本直線
            打込寸法直線基本 = (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1))
            'ナナメラインの折り寸法を呼び込む
            For i = 1 To SharedState.LineCount
                ' Pre-filter on x only: type 4, 41 or 6 rows whose start x lies in the reference
                ' line's x range, widened by SakuzuGosa. Because And binds tighter than Or, a row
                ' of any type also passes when only its end x is in range; the type and y tests
                ' below decide what is drawn. The range test assumes the reference start x is not
                ' greater than its end x.
                If (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And (SharedState.CadData(i, 1) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa) Or (SharedState.CadData(i, 3) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa) Then
                    '手前からのナナメ寸法ラインをつかんでいるかを判断 →　手前の折り返し部分をつかんでいるかの判断へ
                    If (SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) Then

                        ' Reached only for type 4 rows whose start and end points both lie on the
                        ' reference line. Only these rows can get the length filter, span shading,
                        ' labels and cross lines.
                        drawPen.Dispose()
                        ' Blue outlines when colour printing is checked, black otherwise; width 30
                        ' applies to the endpoint outlines.
                        If Checkカラー印刷.Checked = True Then drawPen = New Pen(Brushes.Blue) Else drawPen = New Pen(Brushes.Black)
                        drawPen.Width = 30

                        ' Upper band: a 100-wide outline from y 500 to 3000, centred on each
                        ' endpoint x. For example, start x 1200 gives an outline spanning x 1150
                        ' to 1250.
                        If SharedState.CadData(i, 8) = 1 Then       ' 上向きの四角
                            rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            rect.Y = 500
                            rect.Width = 100
                            rect.Height = 2500
                            pe.DrawRectangle(drawPen, rect)


                            rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                            rect.Y = 500
                            rect.Width = 100
                            rect.Height = 2500
                            pe.DrawRectangle(drawPen, rect)

                            ' The fields carry this row's start x, end x, band top, band bottom
                            ' and row index to the shading and label step below.
                            _feedName = Val(SharedState.CadData(i, 1))
                            _paperName = Val(SharedState.CadData(i, 3))
                            _listItems = 500
                            _printerName = 3000
                            _previewIndex = i
                            ' Segment length, truncated toward zero. For example, (0,0) to
                            ' (600,800) gives 1000.
                            SharedState.SumSyahen = Fix(Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2))
                            ' 900以下の短寸法は除く
                            If SharedState.Miman900Chk = False Then
                                If SharedState.SumSyahen < 899 Then
                                    If SharedState.DFRenkabe = True Then
                                        If Val(SharedState.CadData(i, 33)) = 5 Then
                                            GoTo NanameSinNextLoop
                                        End If
                                    Else
                                        GoTo NanameSinNextLoop
                                    End If
                                End If
                            Else
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        If Val(SharedState.CadData(i, 33)) = 5 Then
                                            GoTo NanameSinNextLoop
                                        End If
                                    Else
                                        GoTo NanameSinNextLoop
                                    End If
                                End If
                            End If


                        ElseIf SharedState.CadData(i, 8) = 2 Then   ' 下向きの四角
                            ' Lower band: the same outlines, drawn from y 3300 to 6000.
                            rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                            rect.Y = 3300
                            rect.Width = 100
                            rect.Height = 2700
                            pe.DrawRectangle(drawPen, rect)

                            rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                            rect.Y = 3300
                            rect.Width = 100
                            rect.Height = 2700
                            pe.DrawRectangle(drawPen, rect)

                            ' The lower band passes 3300 and 6000 as its top and bottom to the
                            ' shading and label step.
                            _feedName = Val(SharedState.CadData(i, 1))
                            _paperName = Val(SharedState.CadData(i, 3))
                            _listItems = 3300
                            _printerName = 6000

                            _previewIndex = i
                            SharedState.SumSyahen = Fix(Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2))
                            ' 900以下の短寸法は除く
                            If SharedState.Miman900Chk = False Then
                                If SharedState.SumSyahen < 899 Then
                                    If SharedState.DFRenkabe = True Then
                                        If Val(SharedState.CadData(i, 33)) = 5 Then
                                            GoTo NanameSinNextLoop
                                        End If
                                    Else
                                        GoTo NanameSinNextLoop
                                    End If
                                End If
                            Else
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        If Val(SharedState.CadData(i, 33)) = 5 Then
                                            GoTo NanameSinNextLoop
                                        End If
                                    Else
                                        GoTo NanameSinNextLoop
                                    End If
                                End If
                            End If

                        End If

                        ' Rows with a positive column 20 keep their outlines but get no shading or
                        ' labels. From here on, the fields are used instead of i. A row whose
                        ' column 8 is neither 1 nor 2 therefore works with the span and index left
                        ' by the previous matching row.
                        If SharedState.CadData(i, 20) > 0 Then GoTo NanameSinNextLoop
                        drawPen.Width = 50
                        ' Column 10 equal to 0 means outlines only; any other value adds the grey
                        ' span, the labels and the cross lines.
                        If SharedState.CadData(_previewIndex, 10) = 0 Then

                        Else
                            fillBrush.Dispose()
                            ' Light grey fill between the two endpoint outlines.
                            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(208, 208, 208)))
                            ' The rectangle starts at the inner edges: start x + 50 and band top +
                            ' 50. Width and height come from a Math method named by
                            ' Messages.idw(), called through late binding on the signed distance
                            ' to the opposite inner edges. In the upper band the height argument
                            ' is 550 - 2950 = -2400.
                            rect.X = Int(_feedName + 50)
                            rect.Y = Int(_listItems + 50)
                            rect.Width = Int(NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {_feedName + 50 - (_paperName - 50)}, Nothing, Nothing, Nothing))
                            rect.Height = Int(NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {_listItems + 50 - (_printerName - 50)}, Nothing, Nothing, Nothing))
                            pe.FillRectangle(fillBrush, rect)

                            ' Flipping y mirrors text relative to the current transform, so the
                            ' label y values below are negated to land in the same place. The
                            ' matching ScaleTransform after DrawString restores the transform. The
                            ' flips must stay paired, or every later shape is drawn mirrored.
                            pe.ScaleTransform(1, -1)
                            ' Label text is black in both colour and monochrome output; the grey
                            ' brush is recoloured rather than recreated.
                            fillBrush.Color = Color.Black

                            ' Column 9 picks the label prefix for codes 1 to 40. Any other code
                            ' leaves _currentText holding whatever text it last had.
                            If SharedState.CadData(_previewIndex, 9) = 1 Then _currentText = Messages.iqy()
                            If SharedState.CadData(_previewIndex, 9) = 2 Then _currentText = Messages.iqz()
                            If SharedState.CadData(_previewIndex, 9) = 3 Then _currentText = Messages.ira()
                            If SharedState.CadData(_previewIndex, 9) = 4 Then _currentText = Messages.irb()
                            If SharedState.CadData(_previewIndex, 9) = 5 Then _currentText = Messages.irc()
                            If SharedState.CadData(_previewIndex, 9) = 6 Then _currentText = Messages.ird()
                            If SharedState.CadData(_previewIndex, 9) = 7 Then _currentText = Messages.ire()
                            If SharedState.CadData(_previewIndex, 9) = 8 Then _currentText = Messages.irf()
                            If SharedState.CadData(_previewIndex, 9) = 9 Then _currentText = Messages.irg()
                            If SharedState.CadData(_previewIndex, 9) = 10 Then _currentText = Messages.irh()
                            If SharedState.CadData(_previewIndex, 9) = 11 Then _currentText = Messages.iri()
                            If SharedState.CadData(_previewIndex, 9) = 12 Then _currentText = Messages.irj()
                            If SharedState.CadData(_previewIndex, 9) = 13 Then _currentText = Messages.irk()
                            If SharedState.CadData(_previewIndex, 9) = 14 Then _currentText = Messages.qib()
                            If SharedState.CadData(_previewIndex, 9) = 15 Then _currentText = Messages.irl()
                            If SharedState.CadData(_previewIndex, 9) = 16 Then _currentText = Messages.irm()
                            If SharedState.CadData(_previewIndex, 9) = 17 Then _currentText = Messages.irn()
                            If SharedState.CadData(_previewIndex, 9) = 18 Then _currentText = Messages.iro()
                            If SharedState.CadData(_previewIndex, 9) = 19 Then _currentText = Messages.iup()
                            If SharedState.CadData(_previewIndex, 9) = 20 Then _currentText = Messages.iuq()
                            If SharedState.CadData(_previewIndex, 9) = 21 Then _currentText = Messages.iur()
                            If SharedState.CadData(_previewIndex, 9) = 22 Then _currentText = Messages.ius()
                            If SharedState.CadData(_previewIndex, 9) = 23 Then _currentText = Messages.iut()
                            If SharedState.CadData(_previewIndex, 9) = 24 Then _currentText = Messages.iuu()
                            If SharedState.CadData(_previewIndex, 9) = 25 Then _currentText = Messages.iuv()
                            If SharedState.CadData(_previewIndex, 9) = 26 Then _currentText = Messages.iuw()
                            If SharedState.CadData(_previewIndex, 9) = 27 Then _currentText = Messages.iux()
                            If SharedState.CadData(_previewIndex, 9) = 28 Then _currentText = Messages.iuy()
                            If SharedState.CadData(_previewIndex, 9) = 29 Then _currentText = Messages.iuz()
                            If SharedState.CadData(_previewIndex, 9) = 30 Then _currentText = Messages.iva()
                            If SharedState.CadData(_previewIndex, 9) = 31 Then _currentText = Messages.ivb()
                            If SharedState.CadData(_previewIndex, 9) = 32 Then _currentText = Messages.ivc()
                            If SharedState.CadData(_previewIndex, 9) = 33 Then _currentText = Messages.ivd()
                            If SharedState.CadData(_previewIndex, 9) = 34 Then _currentText = Messages.ive()
                            If SharedState.CadData(_previewIndex, 9) = 35 Then _currentText = Messages.ivf()
                            If SharedState.CadData(_previewIndex, 9) = 36 Then _currentText = Messages.ivg()
                            If SharedState.CadData(_previewIndex, 9) = 37 Then _currentText = Messages.ivh()
                            If SharedState.CadData(_previewIndex, 9) = 38 Then _currentText = Messages.ivi()
                            If SharedState.CadData(_previewIndex, 9) = 39 Then _currentText = Messages.ivj()
                            If SharedState.CadData(_previewIndex, 9) = 40 Then _currentText = Messages.ivk()
                            ' Appends the value from column 65, formatted with the pattern
                            ' returned by Messages.idb().
                            _currentText = _currentText & Format(SharedState.CadData(_previewIndex, 65), Messages.idb())
                            ' Measured with a 2000-unit layout width, so longer text wraps and its
                            ' wrapped size is used for centring.
                            textSize = pe.MeasureString(_currentText, drawFont, 2000, sf)
                            ' Centres the text on the span and band. For example, span 1000 to
                            ' 4000 in the upper band (500 to 3000) with text 1200 by 800 gives
                            ' posx 1900 and posy -1750 - 400 = -2150, which centres the text on y
                            ' 1750 once the flip is undone.
                            posx = (_feedName + _paperName) / 2 - textSize.Width / 2
                            posy = (-(_listItems + _printerName) / 2) - textSize.Height / 2

                            pe.DrawString(_currentText, drawFont, fillBrush, posx, posy)
                            ' Restores the transform before the cross lines are drawn in page
                            ' coordinates.
                            pe.ScaleTransform(1, -1)


                            ' Thin black pen for the cross lines, used whatever the colour
                            ' setting.
                            drawPen.Width = 10
                            drawPen.Color = Color.Black
                            ' Column 13 selects the cross lines and the second label. Codes 1, 4
                            ' and 7 draw one diagonal, from the start side at the band top to the
                            ' end side at the band bottom; 2, 5 and 8 draw the opposite diagonal;
                            ' 3, 6 and 9 draw both. Codes 1 to 3, 4 to 6 and 7 to 9 each pick a
                            ' different second label. Code 0 ends the row here. Any other value
                            ' draws no line and leaves the first label in _currentText, which is
                            ' then drawn again below.
                            Select Case SharedState.CadData(_previewIndex, 13)
                                Case 0
                                    GoTo NanameSinNextLoop
                                Case 1
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivl()
                                Case 2
                                    pr(1) = Int(_feedName + 50)
                                    ' The opposite diagonal starts at the band bottom on the start
                                    ' side.
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivl()
                                Case 3
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivl()
                                Case 4
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivm()
                                Case 5
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivm()
                                Case 6
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivm()
                                Case 7
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivn()
                                Case 8
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivn()
                                Case 9
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_listItems)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_printerName)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    pr(1) = Int(_feedName + 50)
                                    pr(2) = Int(_printerName)
                                    pr(3) = Int(_paperName - 50)
                                    pr(4) = Int(_listItems)
                                    pe.DrawLine(drawPen, pr(1), pr(2), pr(3), pr(4))
                                    _currentText = Messages.ivn()
                            End Select

                            ' Same flip as for the first label.
                            pe.ScaleTransform(1, -1)
                            textSize = pe.MeasureString(_currentText, drawFont, 2000, sf)
                            posx = (_feedName + _paperName) / 2 - textSize.Width / 2
                            ' Adding half the height instead of subtracting it places this label
                            ' one text height away from the first in the flipped space. The two
                            ' labels sit side by side, with this one on the smaller-y side in page
                            ' coordinates, using this label's own measured height.
                            posy = (-(_listItems + _printerName) / 2) + textSize.Height / 2

                            pe.DrawString(_currentText, drawFont, fillBrush, posx, posy)
                            ' Restores the transform so that the next row and the later passes
                            ' draw unflipped.
                            pe.ScaleTransform(1, -1)

                        End If
                    Else
                        ' Type 41 rows with both points on the line get the two endpoint outlines
                        ' only, with no length filter, shading or labels. This test must come
                        ' before the single-point tests below, or such rows would get only their
                        ' start outline.
                        If SharedState.CadData(i, 0) = 41 And SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then
                            drawPen.Dispose()
                            If Checkカラー印刷.Checked = True Then drawPen = New Pen(Brushes.Blue) Else drawPen = New Pen(Brushes.Black)
                            drawPen.Width = 30

                            If SharedState.CadData(i, 8) = 1 Then       ' 上向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                rect.Y = 500
                                rect.Width = 100
                                rect.Height = 2500
                                pe.DrawRectangle(drawPen, rect)

                                rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                rect.Y = 500
                                rect.Width = 100
                                rect.Height = 2500
                                pe.DrawRectangle(drawPen, rect)
                            ElseIf SharedState.CadData(i, 8) = 2 Then   ' 下向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                rect.Y = 3300
                                rect.Width = 100
                                rect.Height = 2700
                                pe.DrawRectangle(drawPen, rect)

                                rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                rect.Y = 3300
                                rect.Width = 100
                                rect.Height = 2700
                                pe.DrawRectangle(drawPen, rect)
                            End If
                        ElseIf (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And (SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) Then
                            ' Rows whose start point alone is on the line (type 4, 41 or 6) get
                            ' one outline at the start x. A type 4 row reaching here has its end
                            ' point off the line, because type 4 rows with both points on the line
                            ' took the first branch.
                            drawPen.Dispose()
                            If Checkカラー印刷.Checked = True Then drawPen = New Pen(Brushes.Blue) Else drawPen = New Pen(Brushes.Black)
                            drawPen.Width = 30

                            If SharedState.CadData(i, 8) = 1 Then       ' 上向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                rect.Y = 500
                                rect.Width = 100
                                rect.Height = 2500
                                pe.DrawRectangle(drawPen, rect)
                            ElseIf SharedState.CadData(i, 8) = 2 Then   ' 下向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                                rect.Y = 3300
                                rect.Width = 100
                                rect.Height = 2700
                                pe.DrawRectangle(drawPen, rect)
                            End If
                        ElseIf (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41) And (SharedState.CadData(i, 4) >= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= (SharedState.CadData(i, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) Then
                            ' Rows whose end point alone is on the line (type 4 or 41 only) get
                            ' one outline at the end x from column 3.
                            drawPen.Dispose()
                            If Checkカラー印刷.Checked = True Then drawPen = New Pen(Brushes.Blue) Else drawPen = New Pen(Brushes.Black)
                            drawPen.Width = 30

                            If SharedState.CadData(i, 8) = 1 Then       ' 上向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                rect.Y = 500
                                rect.Width = 100
                                rect.Height = 2500
                                pe.DrawRectangle(drawPen, rect)
                            ElseIf SharedState.CadData(i, 8) = 2 Then   ' 下向きの四角
                                rect.X = Int(Val(SharedState.CadData(i, 3)) - 50)
                                rect.Y = 3300
                                rect.Width = 100
                                rect.Height = 2700
                                pe.DrawRectangle(drawPen, rect)
                            End If
                        End If

                    End If
' Target of every skip above: jumping here ends the work on row i, and the loop moves to the next
' row.
NanameSinNextLoop:
                End If


            Next

            drawPen.Width = 30

            'カスタム寸法用-----------------------------------------------------------------------------------
            For i = 1 To SharedState.LineCount
                ' Type 8 rows whose start point lies on the reference line get a filled bar at
                ' their start x, sized by which bands hold rows that touch that point.
                If SharedState.CadData(i, 0) = 8 And SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then


                    ' aflg and bflg record whether any upper-band (column 8 = 1) or lower-band
                    ' (column 8 = 2) row touches this row's start point. Both are reset for each
                    ' type 8 row.
                    aflg = 0
                    bflg = 0
                    k = 0
                    ' Scans every row, including row i itself; row i is type 8, so it sets neither
                    ' flag.
                    For j = 1 To SharedState.LineCount
                        ' A type 4 or 41 row touches when its start point or end point is within
                        ' SakuzuGosa of row i's start point in both x and y. A type 6 row touches
                        ' only through its start point. Once a flag is set, no later row clears
                        ' it.
                        If SharedState.CadData(j, 8) = 1 And (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41) And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            aflg = 1
                        ElseIf SharedState.CadData(j, 8) = 1 And (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41) And SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            aflg = 1
                        ElseIf SharedState.CadData(j, 8) = 1 And SharedState.CadData(j, 0) = 6 And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            aflg = 1
                        End If
                        If SharedState.CadData(j, 8) = 2 And (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41) And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            bflg = 1
                        ElseIf SharedState.CadData(j, 8) = 2 And (SharedState.CadData(j, 0) = 4 Or SharedState.CadData(j, 0) = 41) And SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            bflg = 1
                        ElseIf SharedState.CadData(j, 8) = 2 And SharedState.CadData(j, 0) = 6 And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            bflg = 1
                        End If
                    Next
                    ' Red bars when colour printing is checked, black otherwise.
                    fillBrush.Dispose()
                    If Checkカラー印刷.Checked = True Then fillBrush = New SolidBrush(Color.Red) Else fillBrush = New SolidBrush(Color.Black)
                    ' Bars are drawn only when Kaidate is 1, 100 wide and centred on the row's
                    ' start x. Both bands give y 500 to 6000, the lower band only gives 3000 to
                    ' 6000, and the upper band only gives 500 to 3300. With neither flag set, or
                    ' any other Kaidate value, nothing is drawn for the row.
                    If SharedState.Kaidate = 1 And aflg = 1 And bflg = 1 Then
                        rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                        rect.Y = 500
                        rect.Width = 100
                        rect.Height = 5500
                        pe.FillRectangle(fillBrush, rect)
                    ElseIf SharedState.Kaidate = 1 And aflg = 0 And bflg = 1 Then
                        rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                        rect.Y = 3000
                        rect.Width = 100
                        rect.Height = 3000
                        pe.FillRectangle(fillBrush, rect)
                    ElseIf SharedState.Kaidate = 1 And aflg = 1 And bflg = 0 Then
                        rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                        rect.Y = 500
                        rect.Width = 100
                        rect.Height = 2800
                        pe.FillRectangle(fillBrush, rect)
                    End If
                End If
            Next

            '上向き・下向き矢印
            For i = 1 To SharedState.LineCount
                ' The brush is disposed and rebuilt for every row, whether or not the row matches:
                ' a colour when colour printing is checked, grey otherwise.
                fillBrush.Dispose()
                If Checkカラー印刷.Checked = True Then fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204))) Else fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(128, 128, 128)))
                ' Type 9 rows whose start point lies on the reference line get a solid bar at the
                ' start x: y 500 to 3000 in the upper band, 3300 to 6000 in the lower one.
                If SharedState.CadData(i, 0) = 9 And SharedState.CadData(i, 8) = 1 And SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then

                    rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                    rect.Y = 500
                    rect.Width = 100
                    rect.Height = 2500
                    pe.FillRectangle(fillBrush, rect)
                ElseIf SharedState.CadData(i, 0) = 9 And SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 2) >= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= (SharedState.CadData(i, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * 打込寸法直線基本 + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then

                    rect.X = Int(Val(SharedState.CadData(i, 1)) - 50)
                    rect.Y = 3300
                    rect.Width = 100
                    rect.Height = 2700
                    pe.FillRectangle(fillBrush, rect)
                End If
            Next
        End If

        ' Disposes the last pen and brush created, along with the other drawing objects; earlier
        ' pens and brushes were disposed as they were replaced.
        fillBrush.Dispose()
        drawPen.Dispose()
        hatch.Dispose()
        drawFont.Dispose()
        sf.Dispose()

    End Sub


End Class
End Namespace
