' Draws a diagnosis table for twenty wall entries into a new bitmap and shows it in the Picture特殊壁
' picture box. Row data comes from SharedState.KabeYoso, starting at index ItemOffset, so changing
' that offset and calling again pages through the entries. SharedState.TaiShindan decides which
' header labels and extra red result are drawn, and whether some cells get diagonal strokes. Each
' entry becomes a 108-pixel block of five text rows inside fixed column lines, followed by a
' 6-pixel gap before the next block.
Imports StructuralCalc

Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole sheet on each call, so it can be called again whenever ItemOffset,
    ''' KabeYoso or TaiShindan change. The drawing surface is the class field _graphics, which is
    ''' created here and disposed before the method returns.
    ''' </summary>
    Private Sub DrawDiagnosisSheet()

        ' Refresh runs before the image is replaced, so the box repaints from its current state
        ' before the new bitmap is assigned.
        Picture特殊壁.Refresh()


        Dim bmp As Bitmap
        Dim fnt As Font
        ' The 9-point font is used for labels and values. Inside the loop it is swapped for 10.5
        ' points only while the item name is drawn, then set back, so the font is 9 points at the
        ' start of every pass.
        fnt = New Font(Messages.ә, 9, FontStyle.Regular)
        Dim sft As StringFormat
        sft = New StringFormat

        ' A Bitmap needs a positive size, and a box under 10 pixels has no room for the table. The
        ' font and format are disposed here because this early exit skips the cleanup at the end.
        If Picture特殊壁.Width < 10 OrElse Picture特殊壁.Height < 10 Then
            fnt.Dispose()
            sft.Dispose()
            Exit Sub
        End If

        '描画先とするImageオブジェクトを作成する

        bmp = New Bitmap(Picture特殊壁.Width, Picture特殊壁.Height)


        'ImageオブジェクトのGraphicsオブジェクトを作成する
        Dim oldImage As Image = Picture特殊壁.Image
        ' The new bitmap is assigned before the old one is disposed, so the picture box never
        ' points at a disposed image.
        Picture特殊壁.Image = bmp
        ' Disposing the previous bitmap here means the bitmap from each call stays alive only
        ' until the next call.
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' This bitmap stays as the displayed image. Only the Graphics object, font and format are
        ' disposed at the end.
        _graphics = Graphics.FromImage(Picture特殊壁.Image)

        '文字列を描画する
        _graphics.TextRenderingHint =
            System.Drawing.Text.TextRenderingHint.AntiAliasGridFit

        Dim cnt As Integer
        ' xep keeps the top y of the current block for the vertical lines. xcp moves down the
        ' block row by row, always holding either a line position or a text centre.
        Dim xep, xcp As Object
        Dim siz As SizeF
        Dim sx, sy As Single
        Dim str As String

        ' Blocks are 114 pixels apart. For cnt 0 the block runs from y 14 to 122, and for cnt 19
        ' it runs from 2180 to 2288. Anything below the bitmap's height is clipped.
        For cnt = 0 To 19
            xcp = 14 + cnt * 114
            xep = xcp

            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)
            xcp = xcp + 10

            str = Messages.oih
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            ' The label is centred on x 57. For example, a measured width of 30 gives sx = 57 - 15
            ' = 42.
            sx = 57 - Int(siz.Width / 2)
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)

            ' The old font is disposed before a new one is assigned, so only one font object is
            ' held at a time.
            fnt.Dispose()
            fnt = New Font(Messages.ә, 10.5, FontStyle.Regular)

            ' Each index from 0 to 39 picks exactly one message. Every comparison is checked in
            ' turn, because there is no Else chain.
            If cnt + ItemOffset = 0 Then
                str = Messages.iqy
            End If
            If cnt + ItemOffset = 1 Then
                str = Messages.iqz
            End If
            If cnt + ItemOffset = 2 Then
                str = Messages.ira
            End If
            If cnt + ItemOffset = 3 Then
                str = Messages.irb
            End If
            If cnt + ItemOffset = 4 Then
                str = Messages.irc
            End If
            If cnt + ItemOffset = 5 Then
                str = Messages.ird
            End If
            If cnt + ItemOffset = 6 Then
                str = Messages.ire
            End If
            If cnt + ItemOffset = 7 Then
                str = Messages.irf
            End If
            If cnt + ItemOffset = 8 Then
                str = Messages.irg
            End If
            If cnt + ItemOffset = 9 Then
                str = Messages.irh
            End If
            If cnt + ItemOffset = 10 Then
                str = Messages.iri
            End If
            If cnt + ItemOffset = 11 Then
                str = Messages.irj
            End If
            If cnt + ItemOffset = 12 Then
                str = Messages.irk
            End If
            If cnt + ItemOffset = 13 Then
                str = Messages.qib
            End If
            If cnt + ItemOffset = 14 Then
                str = Messages.irl
            End If
            If cnt + ItemOffset = 15 Then
                str = Messages.irm
            End If
            If cnt + ItemOffset = 16 Then
                str = Messages.irn
            End If
            If cnt + ItemOffset = 17 Then
                str = Messages.iro
            End If
            If cnt + ItemOffset = 18 Then
                str = Messages.iup
            End If
            If cnt + ItemOffset = 19 Then
                str = Messages.iuq
            End If
            If cnt + ItemOffset = 20 Then
                str = Messages.iur
            End If
            If cnt + ItemOffset = 21 Then
                str = Messages.ius
            End If
            If cnt + ItemOffset = 22 Then
                str = Messages.iut
            End If
            If cnt + ItemOffset = 23 Then
                str = Messages.iuu
            End If
            If cnt + ItemOffset = 24 Then
                str = Messages.iuv
            End If
            If cnt + ItemOffset = 25 Then
                str = Messages.iuw
            End If
            If cnt + ItemOffset = 26 Then
                str = Messages.iux
            End If
            If cnt + ItemOffset = 27 Then
                str = Messages.iuy
            End If
            If cnt + ItemOffset = 28 Then
                str = Messages.iuz
            End If
            If cnt + ItemOffset = 29 Then
                str = Messages.iva
            End If
            If cnt + ItemOffset = 30 Then
                str = Messages.ivb
            End If
            If cnt + ItemOffset = 31 Then
                str = Messages.ivc
            End If
            If cnt + ItemOffset = 32 Then
                str = Messages.ivd
            End If
            If cnt + ItemOffset = 33 Then
                str = Messages.ive
            End If
            If cnt + ItemOffset = 34 Then
                str = Messages.ivf
            End If
            If cnt + ItemOffset = 35 Then
                str = Messages.ivg
            End If
            If cnt + ItemOffset = 36 Then
                str = Messages.ivh
            End If
            If cnt + ItemOffset = 37 Then
                str = Messages.ivi
            End If
            If cnt + ItemOffset = 38 Then
                str = Messages.ivj
            End If
            If cnt + ItemOffset = 39 Then
                str = Messages.ivk
            End If
            ' The name is measured with the 10.5-point font so its vertical centring matches the
            ' larger text. It is left-aligned at x 120.
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 120
            sy = xcp - Int(siz.Height / 2)


            ' A positive value in column 6 turns the name red. The same column is printed in red
            ' in the fifth row of the block.
            If Val(SharedState.KabeYoso(cnt + ItemOffset, 6)) > 0 Then
                _graphics.DrawString(str, fnt, Brushes.Red, sx, sy)

            Else
                _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)
            End If


            fnt.Dispose()
            fnt = New Font(Messages.ә, 9, FontStyle.Regular)
            ' When TaiShindan is 1, only the header at x 584 is drawn. Any other value also adds
            ' headers centred at 660 and 737.
            If SharedState.TaiShindan = 1 Then
                str = Messages.oii
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 584 - Int(siz.Width / 2)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)
            Else
                str = Messages.oii
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 584 - Int(siz.Width / 2)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)

                str = Messages.jtm
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 660 - Int(siz.Width / 2)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)


                str = Messages.oij
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 737 - Int(siz.Width / 2)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)
            End If

            xcp = xcp + 10
            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)

            xcp = xcp + 10


            str = Messages.oik
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 57 - Int(siz.Width / 2)
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)


            ' Rows two to four each show one text column left-aligned at x 120 (columns 0, 1 and
            ' 2). To the right they show numbers right-aligned to x 594 (columns 3, 4 and 5) and
            ' text right-aligned to x 747 (columns 8, 9 and 10).
            str = SharedState.KabeYoso(cnt + ItemOffset, 0)
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 120
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)

            ' Val gives 0 for text that does not start with a positive number, so those cells stay
            ' empty.
            If Val(SharedState.KabeYoso(cnt + ItemOffset, 3)) > 0 Then
                str = Format(SharedState.KabeYoso(cnt + ItemOffset, 3), Messages.idb)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                ' Right alignment subtracts the full width. For example, a width of 40 starts the
                ' text at 554, so it ends at 594.
                sx = 594 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If

            If Val(SharedState.KabeYoso(cnt + ItemOffset, 8)) > 0 Then
                str = SharedState.KabeYoso(cnt + ItemOffset, 8)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 747 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If

            xcp = xcp + 10
            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)

            xcp = xcp + 10
            str = Messages.oil
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 57 - Int(siz.Width / 2)
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)


            str = SharedState.KabeYoso(cnt + ItemOffset, 1)
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 120
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)


            If Val(SharedState.KabeYoso(cnt + ItemOffset, 4)) > 0 Then
                str = Format(SharedState.KabeYoso(cnt + ItemOffset, 4), Messages.idb)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 594 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If

            ' Column 7 is drawn only in the third row, centred at x 660 inside the 634 to 686
            ' column.
            If Val(SharedState.KabeYoso(cnt + ItemOffset, 7)) > 0 Then
                str = Format(SharedState.KabeYoso(cnt + ItemOffset, 7), Messages.idb)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 660 - Int(siz.Width / 2)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If


            If Val(SharedState.KabeYoso(cnt + ItemOffset, 9)) > 0 Then
                str = SharedState.KabeYoso(cnt + ItemOffset, 9)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 747 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If


            xcp = xcp + 10
            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)

            xcp = xcp + 10
            str = Messages.oim
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 57 - Int(siz.Width / 2)
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)


            str = SharedState.KabeYoso(cnt + ItemOffset, 2)
            siz = _graphics.MeasureString(str, fnt,
                                         1000, sft)
            sx = 120
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)


            If Val(SharedState.KabeYoso(cnt + ItemOffset, 5)) > 0 Then
                str = Format(SharedState.KabeYoso(cnt + ItemOffset, 5), Messages.idb)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 594 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If


            If Val(SharedState.KabeYoso(cnt + ItemOffset, 10)) > 0 Then
                str = SharedState.KabeYoso(cnt + ItemOffset, 10)
                siz = _graphics.MeasureString(str, fnt,
                                             1000, sft)
                sx = 747 - Int(siz.Width)
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Blue, sx, sy)
            End If

            xcp = xcp + 10
            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)


            ' The divider at x 107 runs from the block top to its fourth-row line (top + 80). The
            ' fifth row is therefore not split at 107.
            _graphics.DrawLine(Pens.Black, 107, xep, 107, xcp)

            ' The fifth row uses a 14-pixel half height instead of 10, so it is 28 pixels tall and
            ' the block ends at top + 108.
            xcp = xcp + 14
            str = Messages.jrs
            siz = _graphics.MeasureString(str, fnt,
             1000, sft)
            sx = 507 - Int(siz.Width / 2)
            sy = xcp - Int(siz.Height / 2)
            _graphics.DrawString(str, fnt, Brushes.Black, sx, sy)

            If Val(SharedState.KabeYoso(cnt + ItemOffset, 6)) > 0 Then

                ' When column 18 is larger than column 6, both values are joined with the jql and
                ' ihu messages and centred at x 584. Otherwise column 6 alone is right-aligned to
                ' 594, like the other numbers.
                If Val(SharedState.KabeYoso(cnt + ItemOffset, 18)) > Val(SharedState.KabeYoso(cnt + ItemOffset, 6)) Then
                    str = Format(SharedState.KabeYoso(cnt + ItemOffset, 6), Messages.idb) + Messages.jql +
                        Format(SharedState.KabeYoso(cnt + ItemOffset, 18), Messages.idb) + Messages.ihu

                    siz = _graphics.MeasureString(str, fnt,
                                                 1000, sft)
                    sx = 584 - Int(siz.Width / 2)
                Else
                    str = Format(SharedState.KabeYoso(cnt + ItemOffset, 6), Messages.idb)
                    siz = _graphics.MeasureString(str, fnt,
                                                 1000, sft)
                    sx = 594 - Int(siz.Width)
                End If
                sy = xcp - Int(siz.Height / 2)
                _graphics.DrawString(str, fnt, Brushes.Red, sx, sy)
            End If

            ' Column 11 appears in red only when TaiShindan is 2, and only if it holds a positive
            ' number.
            If SharedState.TaiShindan = 2 Then
                If Val(SharedState.KabeYoso(cnt + ItemOffset, 11)) > 0 Then
                    str = SharedState.KabeYoso(cnt + ItemOffset, 11)
                    siz = _graphics.MeasureString(str, fnt,
                                                 1000, sft)
                    sx = 747 - Int(siz.Width)
                    sy = xcp - Int(siz.Height / 2)
                    _graphics.DrawString(str, fnt, Brushes.Red, sx, sy)
                End If
            End If


            xcp = xcp + 14
            _graphics.DrawLine(Pens.Black, 7, xcp, 780, xcp)


            ' The outer frame at x 7 spans the whole block height, from xep to the bottom line.
            _graphics.DrawLine(Pens.Black, 7, xep, 7, xcp)


            ' At this point xcp is the block bottom (top + 108). This line spans top + 81 to top +
            ' 108, so it only divides the fifth row, separating the area left of 480 from the
            ' label centred at 507.
            _graphics.DrawLine(Pens.Black, 480, xcp - 27, 480, xcp)

            ' The lines at 534, 634, 686 and 780 run through all five rows and form the right-hand
            ' columns.
            _graphics.DrawLine(Pens.Black, 534, xep, 534, xcp)

            _graphics.DrawLine(Pens.Black, 634, xep, 634, xcp)

            _graphics.DrawLine(Pens.Black, 686, xep, 686, xcp)

            _graphics.DrawLine(Pens.Black, 780, xep, 780, xcp)

            ' These diagonals cross the 634 to 686 cell of row two (top + 20 to + 40), row four (+
            ' 60 to + 80) and row five (+ 80 to + 108). The header cell and the third row's
            ' column-7 value are left unstruck.
            If SharedState.TaiShindan = 2 Then
                _graphics.DrawLine(Pens.Black, 686, xcp - 88, 634, xcp - 68)
                _graphics.DrawLine(Pens.Black, 686, xcp - 48, 634, xcp - 28)
                _graphics.DrawLine(Pens.Black, 686, xcp - 28, 634, xcp)
            End If

        Next


        ' The Graphics object, font and format are released here. The bitmap stays as the box's
        ' image until the next call replaces and disposes it.
        _graphics.Dispose()
        fnt.Dispose()
        sft.Dispose()

    End Sub

End Class
End Namespace
