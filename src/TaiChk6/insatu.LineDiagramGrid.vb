' Draws the printable reference grid for a line diagram on a Graphics surface in millimetre page
' units. A world extent is chosen from the shared maximum widths, and the surface is centred and
' scaled so that Y points up. The frame, a dash-dot centre cross, X and Y marks, and dotted
' gridlines with numeric labels are then drawn. The origin extents, _scale and canvas size are
' class fields shared with RestoreTransform, which takes the translate and scale back off and
' relies on _scale being unchanged since drawing.
Imports System.Drawing.Printing
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    '=========================================================
    '   座標種類　－　世界座標（世界座標値）　
    '　印刷一覧表示処理
    '   印刷の枠、十字ガイド、X,Y座標の目盛りを印刷する。
    '   引数　：　aa  手続き
    '   戻り値　：　なし
    '=========================================================
    Private Sub DrawLineDiagramGrid(ByVal aa As Graphics)
        Dim gx() As Single     '　グリッド座標
        Dim gg As Integer        '  目盛り数値の表示切替
        Dim gs As Font      ' object font
        Dim ga As Integer           ' ループ制御用
        Dim r As Single                 ' 目盛り位置
        Dim qpn As New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim gr As Single
        gr = 9
        Dim gv, gw As Single        ' 座標
        gs = New Font(SharedState.InsatuFont, gr, FontStyle.Regular)
        Dim sf As New StringFormat()        '  文字フォーマット
        Dim labelText As String
'==================================================================
        ReDim gx(4)
        '   視点座標に移動して表示する。
        aa.PageUnit = GraphicsUnit.Millimeter                           '　ＧＲＡＰＨＩＣＵＮＩＴの単位をｍｍにする.
        ' Starting at 1 means the in-range case keeps full size before the 0.0085 factor below.
        _scale = 1                                                      '  拡大率を初期化
        '最大座標幅が印刷範囲に入っているかを確認 , 設計座標基準点と普通の座標基準点は違う !  
        If SharedState.MaxWidthX1(1) > -9000 And _
           SharedState.MaxWidthX2(1) < 9000 And _
           SharedState.MaxWidthY1(1) > -9000 And _
           SharedState.MaxWidthY2(1) < 9000 Then
            'Ｘ、Ｙ座標を作る。　 Ａ３（３７０mm*1000mm)  * (1000/3.5)／縮尺
            _originX = 10000
            _originY = 10000
        Else
            ' When any extent reaches past ±9000, this keeps the largest overshoot beyond 9000
            ' among the four absolute extents.
            _drawingContext = Math.Abs(SharedState.MaxWidthX1(1)) - 9000
            If _drawingContext < Math.Abs(SharedState.MaxWidthX2(1)) - 9000 Then
                _drawingContext = Math.Abs(SharedState.MaxWidthX2(1)) - 9000
            End If
            If _drawingContext < Math.Abs(SharedState.MaxWidthY1(1)) - 9000 Then
                _drawingContext = Math.Abs(SharedState.MaxWidthY1(1)) - 9000
            End If
            If _drawingContext < Math.Abs(SharedState.MaxWidthY2(1)) - 9000 Then
                _drawingContext = Math.Abs(SharedState.MaxWidthY2(1)) - 9000
            End If
            ' For example, if MaxWidthX2(1)=12500 is the largest, the overshoot is 3500 and
            ' Fix(3.5)*1000=3000, so both origins become 10000+3000+1000=14000 and the frame stays
            ' square.
            _originX = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000
            _originY = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000


            ' Shrinks the drawing in proportion: with origin 14000 the factor is 10000/14000 ≈
            ' 0.714, so the larger frame prints at the size a 10000 frame would.
            _scale = 10000 / _originX             '   広さに合わせて縮尺を作る。
        End If
        ' Converts world units to millimetres: in range this gives 0.0085, so 10000 units span 85
        ' mm from the centre; in the example above it is about 0.00607.
        _scale = _scale * 0.0085                           ' 1m を0.1m = 10cm*0.85(mm) 
        'XY座標移動
        aa.TranslateTransform(_canvasWidth / 2, _canvasHeight / 2 - 33)    '   縮尺を考慮して補正
        ' The negative Y factor makes world Y increase upward, and every length drawn below is in
        ' world units.
        aa.ScaleTransform(_scale, -_scale)               '   表示座標系に変更

        ' Pauses the thread 100 ms, then lets the form process pending messages before drawing.
        System.Threading.Thread.Sleep(100) ' 100ミリ秒待機  ＝ 0.1秒待機
        System.Windows.Forms.Application.DoEvents()

        ' gx(1) and gx(2) hold the frame's half-width and half-height in world units.
        gx(1) = Int(_originX)
        gx(2) = Int(_originY)
        qpn.Dispose()
        qpn = New Pen(Brushes.Black)
        ' Pen widths are in world units, so the printed thickness shrinks with _scale.
        qpn.Width = 30
        qpn.DashStyle = Drawing2D.DashStyle.Solid

        ' The four edges of the frame run from -origin to +origin on each axis.
        aa.DrawLine(qpn, -gx(1), gx(2), -gx(1), -gx(2))
        aa.DrawLine(qpn, gx(1), gx(2), gx(1), -gx(2))
        aa.DrawLine(qpn, -gx(1), -gx(2), gx(1), -gx(2))
        aa.DrawLine(qpn, -gx(1), gx(2), gx(1), gx(2))

        '十字ガイド
        qpn.Width = 20
        qpn.DashStyle = Drawing2D.DashStyle.DashDot

        ' The cross guides pass through the world origin.
        aa.DrawLine(qpn, 0, gx(2), 0, -gx(2))  '  縦線
        aa.DrawLine(qpn, -gx(1), 0, gx(1), 0)  '  横線


'座標目盛り表示
        sb.Dispose()
        sb = New SolidBrush(Color.Black)
        ' Flips Y back so text is not mirrored; in this system Y grows downward, so +_originY is
        ' the lower frame edge. The flip further down restores the world system.
        aa.ScaleTransform(1, -1)                          '   表示座標系のYを反転（反転し元に戻す) 

        ' Sizes the font in world units: 900/(1+0.0085) ≈ 892.4.
        gr = 900 / (1 + _scale)                                        '    ｎｅ＝幅mm/ 表示フォントpt  X,Y座標スケールのフォントサイズを決定
        gs.Dispose()
        If SharedState.InsatuFont = moji.Exinsatu1 Then
            gs = New Font(My.Resources.InsatuKanji1, gr, FontStyle.Regular)
        Else
            gs = New Font(moji.XYFont1, gr, FontStyle.Regular)
        End If
        'y 座標 左上
        Dim st As String
        Dim textSize As Drawing.SizeF
        st = My.Resources.ResourceManager.GetString("Ymark") ' Y
        textSize = aa.MeasureString(st, gs, 2000, sf)
        ' Centres the Y mark on x = PLeft, with its top half a text height below the lower frame
        ' edge.
        gv = SharedState.PLeft - textSize.Width / 2
        gw = _originY + textSize.Height / 2
        aa.DrawString(st, gs, sb, gv, gw)
        'x 座標 左上
        st = My.Resources.ResourceManager.GetString("Xmark") ' X
        textSize = aa.MeasureString(st, gs, 2000, sf)
        ' Places the X mark 100 units right of the right frame edge, vertically centred on the
        ' horizontal axis.
        gv = SharedState.PLeft + _originX + 100
        gw = -textSize.Height / 2
        aa.DrawString(st, gs, sb, gv, gw)

        aa.ScaleTransform(1, -1)                          '   表示座標系のYを反転
        sb.Dispose()
        sb = New SolidBrush(Color.Black)
        ' The numbers use a smaller size, for example 600/1.0085 ≈ 594.9.
        gr = 600 / (1 + _scale)                                        '    ｎｅ＝幅mm/ 表示フォントpt  X,Y座標スケールのフォントサイズを決定
        gs.Dispose()
        If SharedState.InsatuFont = moji.Exinsatu1 Then
            gs = New Font(My.Resources.InsatuKanji1, gr, FontStyle.Regular)
        Else
            gs = New Font(moji.XYFont1, gr, FontStyle.Regular)
        End If

        ' XY 座標の数値入れ
        gg = 1
        ' gg flips on each pass starting from 1, so odd multiples are skipped and only even
        ' multiples of GRID get labels and lines. With GRID 1000 and origin 10000, r runs 2000,
        ' 4000 … 10000, and 11000 ends the loop. If GRID evaluates to 0, r stays 0 and the
        ' 100-pass cap ends it.
        For ga = 1 To 100
            r = Int(ga * Val(SharedState.GRID))       '   Ｘ座標位置
            If r > _originX Then Exit For
            If gg = 0 Then
                gg = 1
                aa.ScaleTransform(1, -1)   ' Ｙ軸の座標
                ' Labels +r and -r below the frame, each centred on its own gridline's x.
                labelText = r
                textSize = aa.MeasureString(labelText, gs, 2000, sf)
                gv = SharedState.PLeft + r - textSize.Width / 2     'print x
                gw = _originY + textSize.Height / 2
                aa.DrawString(labelText, gs, sb, gv, gw)
                labelText = -r
                textSize = aa.MeasureString(labelText, gs, 2000, sf)
                gv = SharedState.PLeft - r - textSize.Width / 2                   'print x
                gw = _originY + textSize.Height / 2
                aa.DrawString(labelText, gs, sb, gv, gw)
                ' Restores the world system before the lines are drawn.
                aa.ScaleTransform(1, -1)
            Else
                gg = 0
                Continue For
            End If
            qpn.Dispose()
            qpn = New Pen(Brushes.Black)
            qpn.DashStyle = Drawing2D.DashStyle.Dot
            qpn.Width = 10
            gx(1) = _originX             '   Ｙの目盛表示
            gx(2) = _originY
            gx(3) = r
            ' Draws dotted vertical lines at ±r across the full frame height; at r = _originX they
            ' fall on the frame edges.
            aa.DrawLine(qpn, gx(3), -gx(2), gx(3), gx(2))
            aa.DrawLine(qpn, -gx(3), -gx(2), -gx(3), gx(2))
        Next ga
        gg = 1
        For ga = 1 To 100
            r = Int(ga * Val(SharedState.GRID))
            If r > _originY Then Exit For
            If gg = 0 Then
                gg = 1
                aa.ScaleTransform(1, -1)   ' Ｙ軸の座標
                labelText = r
                textSize = aa.MeasureString(labelText, gs, 2000, sf)
                gv = SharedState.PLeft + _originX + 100
                ' In the flipped system -r is world +r, so label r sits beside its own line,
                ' vertically centred, 100 units right of the frame.
                gw = -r - textSize.Height / 2
                aa.DrawString(labelText, gs, sb, gv, gw)
                labelText = -r
                textSize = aa.MeasureString(labelText, gs, 2000, sf)
                gv = SharedState.PLeft + _originX + 100
                gw = r - textSize.Height / 2
                aa.DrawString(labelText, gs, sb, gv, gw)
                aa.ScaleTransform(1, -1)   ' Ｙ軸の座標
            Else
                gg = 0
                Continue For
            End If
            qpn.Dispose()
            qpn = New Pen(Brushes.Black)
            qpn.DashStyle = Drawing2D.DashStyle.Dot
            qpn.Width = 10
            gx(1) = _originX             '   Ｙの目盛表示
            gx(2) = _originY
            gx(3) = r
            ' Draws horizontal dotted lines at ±r across the full frame width.
            aa.DrawLine(qpn, -gx(1), gx(3), gx(1), gx(3))
            aa.DrawLine(qpn, -gx(1), -gx(3), gx(1), -gx(3))
        Next ga
        qpn.Dispose()
        sb.Dispose()
        gs.Dispose()
        sf.Dispose()

    End Sub
    '=========================================================
    '    印刷の幅合わせ
    '   印刷一覧表示処理
    '引数；
    '   　aa : メイン画面手続き
    '=========================================================
    Private Sub RestoreTransform(ByVal aa As Graphics)
        '   視点座標に移動して表示する。
        aa.ScaleTransform(1 / _scale, -1 / _scale)              '   表示座標系に変更

        ' With the default prepend order, the inverse scale is applied before this inverse
        ' translate, so together they cancel DrawLineDiagramGrid's translate and scale. This only
        ' returns the earlier transform because that method's Y flips come in cancelling pairs;
        ' PageUnit stays Millimeter.
        aa.TranslateTransform(-_canvasWidth / 2, -_canvasHeight / 2 + 33)    '   縮尺を考慮して移動
    
        ' Pauses 100 ms, then lets the form process pending messages.
        System.Threading.Thread.Sleep(100) ' 100ミリ秒待機  ＝ 0.1秒待機
        System.Windows.Forms.Application.DoEvents()

    End Sub

End Class

End Namespace
