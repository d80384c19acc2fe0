' Draws a printed summary report onto a Graphics surface in millimetre units: a title band, then
' up to four ruled tables whose rows depend on SharedState.Kaidate (storey count),
' SharedState.YaneSyurui (roof type) and SharedState.TaiShindanKOHO (calculation method). Each
' figure comes from SharedState arrays or from controls on the maincad form and is formatted with
' patterns returned by Messages. It is placed by measuring the string and then centring or
' right-aligning it at fixed column offsets from SharedState.PLeft. Layout state lives in the
' class fields _currentY, _startY and _bottomOffset: _currentY moves down the page row by row,
' _startY holds the current table's top edge for its outer border, and _bottomOffset marks where
' column dividers begin below a heading row. Every GoTo jumps forward to skip rows a configuration
' does not need, and a runtime error after the handler is armed diverts to code that prints a
' large silver message instead.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PageUnit on g is set to millimetres and is not restored before returning, so anything the
    ''' caller draws on the same g afterwards also uses millimetre coordinates.
    ''' </summary>
    Private Sub DrawSectionDiagram(ByVal g As System.Drawing.Graphics)

        ' s(1) to s(4) carry x, y, width and height for the grey title rectangle; ReDim s(4) below
        ' sizes the array 0 to 4, so the 1-based indices fit and element 0 is simply left at zero.
        Dim s() As Single
        Dim aFont As Font
        Dim mSize As Single
        Dim brush1 As SolidBrush
        ' pen1 draws every rule in the report. Only its Width changes, 0.3 for outer borders and
        ' band rules and 0.1 for interior dividers, so each width change must come before the
        ' lines meant to use it.
        Dim pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' brush1 is used only for the grey fill of the title band; all text is drawn with the
        ' shared Brushes.Black or Brushes.Silver instead.
        brush1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        mSize = 9
        ' Font sizes are in points while the page unit becomes millimetres, so MeasureString
        ' returns millimetres; a 9 pt font is 9/72 inch, about 3.2 mm, which fits inside the 7 mm
        ' rows used throughout.
        aFont = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
        Dim x As Single, y As Single
        Dim frmt As New StringFormat
        ReDim s(4)
        ' The handler is armed only from here on. An exception while creating pen1, brush1 or
        ' aFont above propagates to the caller instead of reaching err_paint.
        On Error GoTo err_paint
        ' From here every coordinate is in millimetres: tables are 180 mm wide starting at
        ' SharedState.PLeft, and vertical layout starts at SharedState.PTop.
        g.PageUnit = GraphicsUnit.Millimeter
        Dim sz As SizeF

        ' HokokusyoBango = 2 gives a plain band with left-aligned 12 pt text and no side borders;
        ' every other value gives a grey-filled band with centred 16 pt text and its own side
        ' borders. Both bands are 10 mm tall and leave _currentY on their bottom rule.
        If SharedState.HokokusyoBango = 2 Then
            pen1.Width = 0.3
            _currentY = CSng(SharedState.PTop)
            _startY = _currentY
            '印影欄
            g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
            ' The old Font is disposed before the variable is pointed at a new one; the same
            ' dispose-then-create sequence is used at every size change so the previous object is
            ' released before its reference is lost.
            mSize = 12
            aFont.Dispose()
            aFont = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
            ' _currentText is a class field reused as the scratch string for every label in this
            ' method; each draw overwrites it, so afterwards it holds the last string assigned.
            _currentText = Messages.jdb()
            '本文
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            ' In this variant the text starts 5 mm in from the left edge instead of being centred
            ' across the band.
            x = SharedState.PLeft + 5
            ' The band's middle is _currentY + 5; subtracting half the measured height centres the
            ' text vertically. With a text height of 5 mm at _currentY = 20, the text top lands at
            ' 22.5.
            y = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            ' Moving down 10 mm puts the closing rule on the bottom of the band.
            _currentY = _currentY + 10
            g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

        Else
            pen1.Width = 0.3
            _currentY = CSng(SharedState.PTop)
            _startY = _currentY
            '印影欄
            brush1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            s(1) = CSng(SharedState.PLeft)
            s(2) = _currentY
            s(3) = 180
            s(4) = 10
            ' The rectangle is 180 by 10 mm from the band top, the same area the top, bottom and
            ' side rules enclose.
            g.FillRectangle(brush1, s(1), s(2), s(3), s(4))
            g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
            mSize = 16
            aFont.Dispose()
            aFont = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
            _currentText = Messages.jdc()
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            ' Horizontal centring inside the 180 mm width: a title measuring 60 mm starts at PLeft
            ' + (180 - 60) / 2 = PLeft + 60.
            x = SharedState.PLeft + ((180 - sz.Width) / 2)
            y = _currentY + 5 - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            _currentY = _currentY + 10
            g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
            ' Both side lines run from _startY, saved at the band top, down to the current bottom,
            ' closing the box.
            g.DrawLine(pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If
        ' Everything after the title uses the 9 pt body font, including the tables reached by
        ' jumping straight to kaidate_s.
        mSize = 9
        aFont.Dispose()
        aFont = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
        ' Kaidate = 0 skips both the storey table and the floor-area band and continues at the
        ' third table; any non-zero value draws both first.
        If SharedState.Kaidate = 0 Then
            GoTo kaidate_s
        End If
        pen1.Width = 0.3
        ' A 3 mm gap separates this table from the title band; _startY marks the table top for the
        ' outer border drawn after its last row.
        _currentY = _currentY + 3
        _startY = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        ' Rows are built by advancing 3.5 mm, drawing text centred on that line, then advancing
        ' another 3.5 mm to the row's bottom rule, which gives the 7 mm row height used across the
        ' report.
        _currentY = _currentY + 3.5
        _currentText = Messages.jhv() '階高
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' This heading is centred across the full 180 mm width because no column dividers cross
        ' this row.
        x = SharedState.PLeft + ((180 - sz.Width) / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentY = _currentY + 3.5
        ' _bottomOffset records the bottom of the full-width heading row; the column dividers
        ' drawn after the last row start here, so they do not cut through the heading.
        _bottomOffset = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        ' Each YaneSyurui value 0, 1 or 2 selects its own heading string for the second column.
        If SharedState.YaneSyurui = 0 Then
            _currentText = Messages.jde() '種類 S長尺
        End If
        If SharedState.YaneSyurui = 1 Then
            _currentText = Messages.jdf() '種類 F折版
        End If
        If SharedState.YaneSyurui = 2 Then
            _currentText = Messages.jdg() '種類 D陸差し
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' Column centres sit midway between the dividers drawn later at 20, 45, 60, 75, 90, 105,
        ' 120, 135 and 150 mm: 10, 32.5, 52.5, 67.5, 82.5, 97.5, 112.5, 127.5, 142.5, and 165 for
        ' the last 30 mm cell.
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The caption block spans 13.5 mm below its top rule: the roof-type label at 3.5 mm, the
        ' column captions at 7.5 mm, a second line under the 32.5 mm column at 11.5 mm, and the
        ' closing rule at 13.5 mm.
        _currentY = _currentY + 4
        _currentText = Messages.iqj() '長さ
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.hyg() '入力値0〜9
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdh() '材料m
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        ' This second line sits 4 mm below the captions beside it, so the 32.5 mm column carries
        ' three stacked strings in the caption block.
        y = _currentY + 4 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jhw() '係数
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdi() '長辺x
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 67.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdj() '短辺y
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 82.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The four per-storey captions appear only for Kaidate = 2. They fill the columns centred
        ' at 97.5 to 142.5 mm, which only that mode uses for values.
        If SharedState.Kaidate = 2 Then
            _currentText = Messages.jdk() '1階面積
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 97.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Messages.jdl() '2階面積
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 112.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Messages.jdm() '3階面積
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 127.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Messages.jdn() '4階面積
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 142.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If
        _currentText = Messages.jdo() '枚数
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 165 - (sz.Width / 2)
        ' The last column stacks two captions 2 mm above and below the current line, at 5.5 and
        ' 9.5 mm below the block's top rule.
        y = _currentY - 2 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdh() '材料m
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 165 - (sz.Width / 2)
        y = _currentY + 2 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Interior rules are thin; the pen stays at 0.1 until the outer border is drawn after the
        ' last row.
        pen1.Width = 0.1
        _currentY = _currentY + 6
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        If SharedState.Kaidate = 0 Then
            GoTo kaidate0
        End If
        ' Rows run from the top storey down. Kaidate = 1 jumps past the index-3 row and starts
        ' with the index-2 row at kahosuchk_; Kaidate = 2 draws the index-3 row next and falls
        ' through.
        If SharedState.Kaidate = 1 Then
            GoTo kahosuchk_
        End If
        ' Index-3 row, printed only when both jumps above are skipped: its values are HituyoTK(6)
        ' at 142.5 mm and HituyoTAK(3) at 165 mm.
        _currentY = _currentY + 3.5
        _currentText = Messages.hqc() '床面積X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)


        If SharedState.YaneSyurui = 0 Then
            _currentText = Messages.ipk() '種類 S長尺
        End If
        If SharedState.YaneSyurui = 1 Then
            _currentText = Messages.jdp() '種類 F折版
        End If
        If SharedState.YaneSyurui = 2 Then
            _currentText = Messages.jdq() '種類 D陸差し
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Val reads the leading number from the label text and returns 0 when the text does not
        ' start with one. Anything below 1 prints the fixed Messages.ioz string; otherwise the
        ' value is formatted with Messages.ieo. A label reading 1.2 prints 1.2 in that format,
        ' while an empty label prints Messages.ioz.
        If Val(maincad.Label階高3階割増2.Text) < 1 Then
            _currentText = Messages.ioz()
        Else
            _currentText = Format(Val(maincad.Label階高3階割増2.Text), Messages.ieo())
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' HituyoTK(6) is the last of the per-storey figures that Kaidate = 2 spreads over the 97.5
        ' to 142.5 mm columns; this top row holds only that one.
        _currentText = Format(SharedState.HituyoTK(6), Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The 165 mm column takes HituyoTAK(3) here, (2) in the middle row and (1) in the bottom
        ' row, matching each row's storey index.
        _currentText = Format(SharedState.HituyoTAK(3), Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 165 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
' This label is reached by falling through from the index-3 row or by the Kaidate = 1 jump; the
' row reports index 2 either way.
kahosuchk_:
        _currentY = _currentY + 3.5
        _currentText = Messages.hqa() '床面積X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The roof-type text depends on storey count as well as roof type, because this row is the
        ' top row for Kaidate = 1 but the middle row for Kaidate = 2.
        If SharedState.Kaidate = 1 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.ipk() '種類 S長尺
            End If
            If SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdp() '種類 F折版
            End If
            If SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdq() '種類 D陸差し
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.jdr() '種類 S長尺
            End If
            If SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jds() '種類 F折版
            End If
            If SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdt() '種類 D陸差し
            End If
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' This row reads the 2-storey label; the threshold and formatting match the row above.
        If Val(maincad.Label階高2階割増2.Text) < 1 Then
            _currentText = Messages.ioz()
        Else
            _currentText = Format(Val(maincad.Label階高2階割増2.Text), Messages.ieo())
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Kaidate = 1 uses the 67.5 and 82.5 mm columns, with HituyoTK(1) in the bottom row and
        ' HituyoTK(2) here. Kaidate = 2 places HituyoTK(3) in the bottom row, (4) and (5) in this
        ' row, and (6) in the top row, at 97.5, 112.5, 127.5 and 142.5 mm.
        If SharedState.Kaidate = 1 Then
            _currentText = Format(SharedState.HituyoTK(2), Messages.ieo())
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 82.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        ElseIf SharedState.Kaidate = 2 Then
            _currentText = Format(SharedState.HituyoTK(4), Messages.ieo())
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 112.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.HituyoTK(5), Messages.ieo())
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 127.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        _currentText = Format(SharedState.HituyoTAK(2), Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 165 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' A thin rule closes the row before the bottom row begins.
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

' kaidate0 begins the bottom row, index 1, which both the Kaidate = 1 and Kaidate = 2 paths reach.
kaidate0:
        _currentY = _currentY + 3.5
        _currentText = Messages.hpy() '床m軸組
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Three string sets exist for this row, so its roof-type text differs by storey count as
        ' well as by roof type.
        If SharedState.Kaidate = 0 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.ipk() '種類 S長尺
            End If
            If SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdp() '種類 F折版
            End If
            If SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdq() '種類 D陸差し
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.jdr() '種類 S長尺
            End If
            If SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jds() '種類 F折版
            End If
            If SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdt() '種類 D陸差し
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.YaneSyurui = 0 Then
                _currentText = Messages.jdu() '種類 S長尺
            End If
            If SharedState.YaneSyurui = 1 Then
                _currentText = Messages.jdv() '種類 F折版
            End If
            If SharedState.YaneSyurui = 2 Then
                _currentText = Messages.jdw() '種類 D陸差し
            End If
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 32.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' This row reads the 1-storey label with the same below-1 test as the rows above.
        If Val(maincad.Label階高1階割増2.Text) < 1 Then
            _currentText = Messages.ioz()
        Else
            _currentText = Format(Val(maincad.Label階高1階割増2.Text), Messages.ieo())
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Only Kaidate = 1 fills the 67.5 mm column, and only Kaidate = 2 fills the 97.5 mm
        ' column; the other columns of the row stay empty in each mode.
        If SharedState.Kaidate = 1 Then


            _currentText = Format(SharedState.HituyoTK(1), Messages.ieo())
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 67.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        End If
        If SharedState.Kaidate = 2 Then
            _currentText = Format(SharedState.HituyoTK(3), Messages.ieo())
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 97.5 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        ' HituyoTAK(1) ends the bottom row in the 165 mm column.
        _currentText = Format(SharedState.HituyoTAK(1), Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 165 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The table closes with thick lines: the bottom rule and two side lines from _startY. The
        ' thin dividers that follow start at _bottomOffset, so the heading row stays undivided.
        _currentY = _currentY + 3.5
        pen1.Width = 0.3
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1
        ' These divider positions define every column centre used in this table; moving one means
        ' moving the matching x offsets of the strings drawn above.
        g.DrawLine(pen1, SharedState.PLeft + 20, _bottomOffset, SharedState.PLeft + 20, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 45, _bottomOffset, SharedState.PLeft + 45, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 60, _bottomOffset, SharedState.PLeft + 60, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 75, _bottomOffset, SharedState.PLeft + 75, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 90, _bottomOffset, SharedState.PLeft + 90, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 105, _bottomOffset, SharedState.PLeft + 105, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 120, _bottomOffset, SharedState.PLeft + 120, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 135, _bottomOffset, SharedState.PLeft + 135, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 150, _bottomOffset, SharedState.PLeft + 150, _currentY)
        If SharedState.Kaidate = 0 Then
            GoTo kaidate_s
        End If
        ' Floor-area band, drawn only when Kaidate is non-zero: one 7 mm row with its own thick
        ' border and its own _startY, 3 mm below the previous table.
        pen1.Width = 0.3
        _currentY = _currentY + 3
        _startY = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        mSize = 9
        aFont.Dispose()
        aFont = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
        _currentText = Messages.jdx() '床面積
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' TyokuYukaMensekiChk chooses the TyokuYukaMenseki figures over SumYukaMenseki. The string
        ' joins the index-2 value, Messages.jdy, the index-1 value, Messages.jdz and RoofFactor1
        ' into one run of text.
        If SharedState.TyokuYukaMensekiChk = True Then
            _currentText = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo()) & Messages.jdy()
            _currentText = _currentText & Format(SharedState.TyokuYukaMenseki(1), Messages.ieo()) & Messages.jdz()
            _currentText = _currentText & Format(SharedState.RoofFactor1, Messages.ieo())
        Else
            _currentText = Format(SharedState.SumYukaMenseki(2), Messages.ieo()) & Messages.jdy()
            _currentText = _currentText & Format(SharedState.SumYukaMenseki(1), Messages.ieo()) & Messages.jdz()
            _currentText = _currentText & Format(SharedState.RoofFactor1, Messages.ieo())
        End If
        ' This text starts at PLeft + 25 instead of being centred. y reuses the height measured
        ' for the caption above, which is drawn in the same 9 pt font.
        x = SharedState.PLeft + 25
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)


        ' With Kaidate = 1 only the first group (indices 2 and 1 with RoofFactor1) is printed.
        ' Kaidate = 2 adds a second caption at 100 mm and the group for indices 3 and 2 with
        ' RoofFactor2 starting at 125 mm.
        If SharedState.Kaidate = 1 Then GoTo kahosusoryo_

        _currentText = Messages.jea() '床面積=
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If SharedState.TyokuYukaMensekiChk = True Then
            _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo()) & Messages.jdy()
            _currentText = _currentText & Format(SharedState.TyokuYukaMenseki(2), Messages.ieo()) & Messages.jdz()
            _currentText = _currentText & Format(SharedState.RoofFactor2, Messages.ieo())
        Else
            _currentText = Format(SharedState.SumYukaMenseki(3), Messages.ieo()) & Messages.jdy()
            _currentText = _currentText & Format(SharedState.SumYukaMenseki(2), Messages.ieo()) & Messages.jdz()
            _currentText = _currentText & Format(SharedState.RoofFactor2, Messages.ieo())
        End If

        ' The x position is fixed at PLeft + 125, just right of the 120 mm divider, so long text
        ' runs toward the right border rather than being centred.
        x = SharedState.PLeft + 125
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
' Closing the band: thick border, then thin dividers at 20, 90 and 120 mm. These run from _startY
' because the band has no heading row to keep clear.
kahosusoryo_:
        _currentY = _currentY + 3.5
        pen1.Width = 0.3
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1
        g.DrawLine(pen1, SharedState.PLeft + 20, _startY, SharedState.PLeft + 20, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 120, _startY, SharedState.PLeft + 120, _currentY)
' kaidate_s starts the third table and is reached for every storey count, after a 10 mm gap. For
' Kaidate = 0, _currentY still holds the bottom of the title band here.
kaidate_s:
        pen1.Width = 0.3
        _currentY = _currentY + 10
        _startY = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.iqj() '長さ
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' Column centres follow the dividers drawn after the last row at 20, 40, 65, 90, 110, 130
        ' and 155 mm: 10, 30, 52.5, 77.5, 100, 120, 142.5 and 167.5.
        _currentText = Messages.jeb() '小屋
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdo() '枚数
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jec() 'X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 77.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jed() 'Y
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.iip() '類型
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 120 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The caption over the 142.5 mm column depends on maincad.Check非木造割増2, the same checkbox
        ' that replaces the index-2 values in this table with Messages.jfo.
        If maincad.Check非木造割増2.Checked = True Then
            _currentText = Messages.jhx()
        Else
            _currentText = Messages.jee() '割増率
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Messages.hyg() '入力値0〜9
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 167.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The second caption line sits 4.5 mm lower, 8 mm below the top rule, and the heading
        ' block ends 11.5 mm below it.
        _currentY = _currentY + 4.5
        _currentText = Messages.igg() '材料
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jdh() 'm
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        x = SharedState.PLeft + 77.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jeg()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jeh() '間隔
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 120 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Messages.jei()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 167.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' From here the pen stays thin until the table's outer border is drawn.
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

        ' Rows again run top storey first. Kaidate = 0 prints only the index-1 row at kahosu_s,
        ' Kaidate = 1 starts at kahosu with index 2, and Kaidate = 2 also prints the index-3 row
        ' below.
        If SharedState.Kaidate = 0 Then
            GoTo kahosu_s
        End If
        If SharedState.Kaidate = 1 Then
            GoTo kahosu
        End If

        ' The index-3 row has no checkbox substitution; every cell prints its number.
        _currentY = _currentY + 3.5
        _currentText = Messages.hqc() '床面積X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The area uses the same TyokuYukaMensekiChk choice as the floor-area band, so both parts
        ' of the report show the same source for a given storey.
        If SharedState.TyokuYukaMensekiChk = True Then
            _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo())
        Else
            _currentText = Format(SharedState.SumYukaMenseki(3), Messages.ieo())
        End If
        ' The value is padded on the left to 10 characters, then placed with x = PLeft + 35 -
        ' width so its right edge ends 5 mm inside the 40 mm divider. A value measuring 12 mm
        ' starts at PLeft + 23. Space with a negative count raises an error, so a formatted value
        ' longer than 10 characters sends control to err_paint.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 35 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' HituyoTAK(3) is the same figure printed in the 165 mm column of the first table; here it
        ' sits in the 52.5 mm column.
        _currentText = Format(SharedState.HituyoTAK(3), Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' SekisetuTairyoku, JisinTiikiKeisu, JibanBairitu and KonKozoWarimasi are single values,
        ' not per-storey arrays, so each row of this table repeats them.
        _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 77.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.JibanBairitu, Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 120 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' Right-aligned at PLeft + 173, 7 mm inside the table's right edge.
        x = SharedState.PLeft + 173 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

' Index-2 row. When maincad.Check非木造割増2 is checked, each value cell except the area shows
' Messages.jfo instead of a number.
kahosu:
        _currentY = _currentY + 3.5
        _currentText = Messages.hqa() '床面積X2
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If SharedState.TyokuYukaMensekiChk = True Then
            _currentText = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo())
        Else
            _currentText = Format(SharedState.SumYukaMenseki(2), Messages.ieo())
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 35 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HituyoTAK(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 77.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.JibanBairitu, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 120 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        ' Messages.jfo goes through the same 10-character padding as a number, so its length is
        ' subject to the same Space limit.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 173 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
' kahosu_s is the index-1 row, reached for every storey count. It is governed by
' maincad.Check非木造割増1 instead of the storey-2 checkbox.
kahosu_s:
        _currentY = _currentY + 3.5
        _currentText = Messages.hpy() '床面積X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If SharedState.TyokuYukaMensekiChk = True Then
            _currentText = Format(SharedState.TyokuYukaMenseki(1), Messages.ieo())
        Else
            _currentText = Format(SharedState.SumYukaMenseki(1), Messages.ieo())
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 35 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' With the box checked, every value cell of this row except the area prints Messages.jfo.
        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTAK(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 52.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.SekisetuTairyoku, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 77.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.JisinTiikiKeisu, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 100 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.JibanBairitu, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 120 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)


        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.KonKozoWarimasi, Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 142.5 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 173 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        ' The outer border and the thin dividers both run from _startY, so the two-line caption
        ' block is split into columns too, unlike the first table.
        _currentY = _currentY + 3.5
        pen1.Width = 0.3
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1
        g.DrawLine(pen1, SharedState.PLeft + 20, _startY, SharedState.PLeft + 20, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 40, _startY, SharedState.PLeft + 40, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 110, _startY, SharedState.PLeft + 110, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 130, _startY, SharedState.PLeft + 130, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 155, _startY, SharedState.PLeft + 155, _currentY)
        ' A Kouzoutai of 1 or less prints no note. The values 1.5 and 1.25 each select their own
        ' note, right-aligned to the table edge and centred 3 mm below its bottom rule.
        If SharedState.Kouzoutai <= 1 Then
            GoTo kouzoutai0
        End If

        If SharedState.Kouzoutai = 1.5 Then
            _currentText = Messages.jej() '1.5階建て
        End If
        If SharedState.Kouzoutai = 1.25 Then
            _currentText = Messages.jek() '1.25階建て
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' x = PLeft + 180 - width puts the note's right edge on the table's right border.
        x = SharedState.PLeft + 180 - (sz.Width)
        y = _currentY + 3 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

kouzoutai0:
        '芯々間隔
        pen1.Width = 0.3
        ' Fourth table: a 10 mm gap after the previous table (and its note, if any, which sits
        ' inside that gap), then a full-width heading row.
        _currentY = _currentY + 10
        _startY = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.jel() '芯・間隔
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentY = _currentY + 3.5
        ' As in the first table, _bottomOffset marks the bottom of the full-width heading so the
        ' column dividers drawn at the end start below it.
        _bottomOffset = _currentY
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3.5
        _currentText = Messages.iqj() '長さ
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jem() '屋根
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' Column centres follow the dividers drawn at 20, 40, 60, 80, 100, 120, 140 and 160 mm:
        ' 10, 30, 50, 70, 90, 110, 130, 150 and 170.
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jgh() '芯々mm
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 50 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' TaiShindanKOHO 1 or 3 selects one caption set for the 70 mm column and, in the rows, the
        ' SumZatuKabeRyo figures. Any other value selects the alternative captions and the
        ' SumHasiraRyo figures.
        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            _currentText = Messages.jhy() '壁率
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 70 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        Else
            _currentText = Messages.jep() '---
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 70 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        _currentText = Messages.jhz() 'X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jia() 'Y
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jes() '隅角部
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 130 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.hyg() '入力値0〜9
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 150 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jet() '筋違い
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The second caption line is 4.5 mm lower, and the caption block ends 11.5 mm below the
        ' heading rule, as in the third table.
        _currentY = _currentY + 4.5
        _currentText = Messages.jeu() 'm
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 50 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            _currentText = Messages.jev()
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 70 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        Else
            _currentText = Messages.jew() '係数
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 70 - (sz.Width / 2)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        _currentText = Messages.jib() 'X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jic() 'Y
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jid() '隅角部
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 130 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jei()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 150 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Messages.jfa() '筋違い
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

        ' Kaidate = 0 prints only the storey-1 pair at kaidate_1, Kaidate = 1 starts at
        ' kahosu2_2_s with storey 2, and Kaidate = 2 first prints the storey-3 pair below.
        If SharedState.Kaidate = 0 Then
            GoTo kaidate_1
        End If
        If SharedState.Kaidate = 1 Then
            GoTo kahosu2_2_s
        End If

        ' Each storey takes two 7 mm rows, an X row and then a Y row, sharing one storey caption
        ' in the first column.
        _currentY = _currentY + 3.5
        _currentText = Messages.hqc() '床面積X
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        ' The storey caption is drawn 3.5 mm below the X row's centre, on the rule between the X
        ' and Y rows, so it sits centred across both. The X/Y divider starts at PLeft + 20 and
        ' leaves that caption cell whole.
        y = _currentY + 3.5 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Messages.hzq()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' For methods 1 and 3, the 55 mm column shows SumKabeRyoXK(3), or that total minus
        ' SumZatuKabeRyoXK(3) when maincad.Check偏心充足計算 is checked. The 75 mm column shows
        ' SumZatuKabeRyoXK(3) in both cases.
        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(3), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                ' Right edges line up at PLeft + 55 here and at PLeft + 75 for the next cell, 5 mm
                ' inside the 60 and 80 mm dividers.
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            Else
                _currentText = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumZatuKabeRyoXK(3), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If
            _currentText = Format(SharedState.SumZatuKabeRyoXK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            ' Other methods split the total into SumKabeRyoXK(3) - SumHasiraRyoXK(3) and
            ' SumHasiraRyoXK(3), so the two cells add back to the total. With 12.5 and 2 the cells
            ' read 10.5 and 2, in the Messages.ieo format.
            _currentText = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumHasiraRyoXK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.SumHasiraRyoXK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        ' HaitiTeigenX is formatted with Messages.ihk rather than Messages.ieo, so its number of
        ' places can differ from the neighbouring cells.
        _currentText = Format(SharedState.HaitiTeigenX(3), Messages.ihk())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' When RekkaHokyoChk is set and WWWRekaTeigen exceeds 0.9, the cell shows Messages.jie
        ' instead of the number; a value of exactly 0.9 still prints the number. The same test
        ' appends Messages.jif after the table.
        If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
            _currentText = Messages.jie()
        Else
            _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' HanteiKabeRyoXK and HituyoTairyoku sit side by side, right-aligned at 135 and 155 mm, so
        ' their digits line up column-wise across every row.
        _currentText = Format(SharedState.HanteiKabeRyoXK(3), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' HituyoTairyoku(3) is the same figure that ends the index-3 row of the third table.
        _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The 170 mm column copies the text of maincad.Label評3階X点 as displayed, without
        ' reformatting or padding.
        _currentText = maincad.Label評3階X点.Text
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        ' This rule starts at PLeft + 20, leaving the storey caption cell open between the X and Y
        ' rows.
        g.DrawLine(pen1, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)

        ' The Y row follows directly and draws no storey caption, because the X row's caption is
        ' already centred across both rows.
        _currentY = _currentY + 3.5

        _currentText = Messages.hzo()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then

                _currentText = Format(SharedState.SumKabeRyoYK(3), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            Else
                _currentText = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumZatuKabeRyoYK(3), Messages.ieo())
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If

            _currentText = Format(SharedState.SumZatuKabeRyoYK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            _currentText = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumHasiraRyoYK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            _currentText = Format(SharedState.SumHasiraRyoYK(3), Messages.ieo())
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        _currentText = Format(SharedState.HaitiTeigenY(3), Messages.ihk())
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The Y row applies the same WWWRekaTeigen test as the X row, so both rows of a storey
        ' always show the same choice.
        If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
            _currentText = Messages.jie()
        Else
            _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.HanteiKabeRyoYK(3), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.HituyoTairyoku(3), Messages.ieo())
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        _currentText = maincad.Label評3階Y点.Text
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

' Storey-2 pair. maincad.Check非木造割増2 replaces every value cell in both rows with Messages.jfo,
' while the storey and X/Y captions remain.
kahosu2_2_s:
        _currentY = _currentY + 3.5
        _currentText = Messages.hqa() '床面積X2
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        y = _currentY + 3.5 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Messages.hzq()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)


        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then
                ' The checkbox test is nested inside the method and 偏心 tests, so a checked box
                ' prints Messages.jfo whichever total would have been shown.
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoXK(2), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            Else
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumZatuKabeRyoXK(2), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoXK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumHasiraRyoXK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoXK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        ' The HaitiTeigenX(2) cell follows the same checkbox rule as the totals to its left.
        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HaitiTeigenX(2), Messages.ihk())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The jie-or-number choice runs only while the box is unchecked, so a checked box
        ' overrides it and prints Messages.jfo.
        If maincad.Check非木造割増2.Checked = False Then

            If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
                _currentText = Messages.jie()
            Else
                _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
            End If

        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoXK(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        ' The maincad label text is replaced too when the box is checked, so no storey-2 figure
        ' from the form appears in that case.
        If maincad.Check非木造割増2.Checked = False Then
            _currentText = maincad.Label評2階X点.Text
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        ' A short rule again leaves the storey caption cell whole between the X and Y rows.
        g.DrawLine(pen1, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3.5

        _currentText = Messages.hzo()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoYK(2), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            Else
                If maincad.Check非木造割増2.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumZatuKabeRyoYK(2), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoYK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumHasiraRyoYK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            If maincad.Check非木造割増2.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoYK(2), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If
        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HaitiTeigenY(2), Messages.ihk())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then

            If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
                _currentText = Messages.jie()
            Else
                _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
            End If

        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoYK(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If maincad.Check非木造割増2.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(2), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増2.Checked = False Then
            _currentText = maincad.Label評2階Y点.Text
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)

roof_kata_title:

' kaidate_1 begins the storey-1 pair, reached for every storey count and governed by
' maincad.Check非木造割増1.
kaidate_1:
        _currentY = _currentY + 3.5

        _currentText = Messages.hpy() '1階床m
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 10 - (sz.Width / 2)
        ' As with the upper storeys, the caption is lowered 3.5 mm to sit on the X/Y boundary.
        y = _currentY + 3.5 - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        _currentText = Messages.hzq()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then
                ' The substitution rules mirror the storey-2 pair exactly, with index 1 and the
                ' storey-1 checkbox in place of index 2 and its checkbox.
                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoXK(1), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            Else
                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumZatuKabeRyoXK(1), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If
            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoXK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumHasiraRyoXK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)

            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoXK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HaitiTeigenX(1), Messages.ihk())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then

            If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
                _currentText = Messages.jie()
            Else
                _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
            End If

        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoXK(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = maincad.Label評1階X点.Text
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        pen1.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen1, SharedState.PLeft + 20, _currentY, SharedState.PLeft + 180, _currentY)
        ' Advance to the Y row's centre; the storey-1 caption already covers this row.
        _currentY = _currentY + 3.5

        _currentText = Messages.hzo()
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 30 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) Then
            If maincad.Check偏心充足計算.Checked = False Then

                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoYK(1), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            Else
                If maincad.Check非木造割増1.Checked = False Then
                    _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumZatuKabeRyoYK(1), Messages.ieo())
                Else
                    _currentText = Messages.jfo() '----割増後-----
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                sz = g.MeasureString(_currentText, aFont, 5000, frmt)
                x = SharedState.PLeft + 55 - sz.Width
                y = _currentY - sz.Height / 2
                g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            End If
            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumZatuKabeRyoYK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        Else
            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumHasiraRyoYK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 55 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
            If maincad.Check非木造割増1.Checked = False Then
                _currentText = Format(SharedState.SumHasiraRyoYK(1), Messages.ieo())
            Else
                _currentText = Messages.jfo() '----割増後-----
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            sz = g.MeasureString(_currentText, aFont, 5000, frmt)
            x = SharedState.PLeft + 75 - sz.Width
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If
        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HaitiTeigenY(1), Messages.ihk())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 90 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then

            If SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9 Then
                _currentText = Messages.jie()
            Else
                _currentText = Format(SharedState.WWWRekaTeigen, Messages.ieo())
            End If

        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 110 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)

        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HanteiKabeRyoYK(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 135 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        If maincad.Check非木造割増1.Checked = False Then
            _currentText = Format(SharedState.HituyoTairyoku(1), Messages.ieo())
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 155 - sz.Width
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)


        If maincad.Check非木造割増1.Checked = False Then
            _currentText = maincad.Label評1階Y点.Text
        Else
            _currentText = Messages.jfo() '----割増後-----
        End If

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        x = SharedState.PLeft + 170 - (sz.Width / 2)
        y = _currentY - sz.Height / 2
        g.DrawString(_currentText, aFont, Brushes.Black, x, y)
' Closing the fourth table: a thick outer border from _startY, then thin dividers from
' _bottomOffset so the heading row stays whole. The divider at 160 mm leaves a 20 mm last cell
' centred on 170.
kaidate_1_s:

        _currentY = _currentY + 3.5
        pen1.Width = 0.3
        g.DrawLine(pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1
        g.DrawLine(pen1, SharedState.PLeft + 20, _bottomOffset, SharedState.PLeft + 20, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 40, _bottomOffset, SharedState.PLeft + 40, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 60, _bottomOffset, SharedState.PLeft + 60, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 80, _bottomOffset, SharedState.PLeft + 80, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 100, _bottomOffset, SharedState.PLeft + 100, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 120, _bottomOffset, SharedState.PLeft + 120, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 140, _bottomOffset, SharedState.PLeft + 140, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 160, _bottomOffset, SharedState.PLeft + 160, _currentY)
        ' The note is printed 3.5 mm below the table under the same condition that replaced
        ' WWWRekaTeigen with Messages.jie in the rows above.
        If (SharedState.RekkaHokyoChk = True And SharedState.WWWRekaTeigen > 0.9) Then
            _currentY = _currentY + 3.5
            _currentText = Messages.jif() '：許容応力度計算
            ' The layout width here is 6000 rather than the 5000 used elsewhere; both are far
            ' wider than the 180 mm table, so single-line strings are measured unwrapped.
            sz = g.MeasureString(_currentText, aFont, 6000, frmt)
            x = SharedState.PLeft + 180 - (sz.Width)
            y = _currentY - sz.Height / 2
            g.DrawString(_currentText, aFont, Brushes.Black, x, y)
        End If
        ' The method releases the objects it created before the normal return, and Exit Sub stops
        ' control from falling into err_paint.
        aFont.Dispose()
        frmt.Dispose()
        brush1.Dispose()
        pen1.Dispose()
        Exit Sub

' Any runtime error after the handler is armed lands here, possibly part way through a table.
' Whatever was already drawn stays on the page, and the message is printed over it.
err_paint:

        ' The error text uses a 72 pt bold font whose family name comes from Messages.ә, drawn in
        ' silver.
        mSize = 72
        aFont.Dispose()
        aFont = New Font(Messages.ә(), mSize, FontStyle.Bold)
        _currentText = Messages.iqx()

        sz = g.MeasureString(_currentText, aFont, 5000, frmt)
        ' x is centred on 105 mm from the page origin, independent of PLeft, and y is centred on
        ' PTop + 140.
        x = 105 - (sz.Width / 2)
        y = SharedState.PTop + 140 - (sz.Height / 2)
        g.DrawString(_currentText, aFont, Brushes.Silver, x, y)
        ' An error raised while this handler is running is not caught here and propagates to the
        ' caller.
        aFont.Dispose()
        frmt.Dispose()
        brush1.Dispose()
        pen1.Dispose()
    End Sub

End Class
End Namespace
