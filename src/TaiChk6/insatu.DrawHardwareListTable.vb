' Draws one printed section: a title band, a block of notes, a grid of joint check results with
' axis labels, and an optional two-row hardware summary table, all placed from SharedState.PLeft
' and PTop. The column count HyoList1Count and the row count HyoList2Count set a horizontal and a
' vertical scale factor so the grid fits a 165-unit width and a 220-unit row band. The font
' shrinks with the smaller of the two factors. With 26 or more columns the first pass draws only
' the first half and sets BatchIndex to 1; for up to 50 columns the second half is then drawn
' below it on the same page if it fits, and otherwise BatchIndex stays 1 so the next call starts
' with the second half. Layout lives in form fields such as _currentY, _startY, _orientation,
' _headerState and _tableState, so the sizing steps must run before any grid drawing reads them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Draws into g at absolute positions taken from SharedState.PLeft and PTop and returns
    ''' nothing. The final layout is left in the form fields, with _currentY just below the last
    ''' thing drawn.
    ''' </summary>
    Private Sub DrawHardwareListTable(ByVal g As System.Drawing.Graphics)
        ' Index 0 is never used. Slots 1 to 4 hold x, y, width and height for rectangle calls, or
        ' x1, y1, x2 and y2 for line calls, depending on the call that follows.
        Dim coords() As Single
        Dim kp, kr, ks As Integer
        Dim W2, W4, T6, TL As Integer
        Dim fontsize As Single
        fontsize = 9
        ' The font is replaced at each size change, and the previous instance is disposed first.
        Dim fnt As New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' ue is set to 0 below and only read at the ebs label, where 0 sends control back to
        ' ScreenRepaint_CAD for another grid pass.
        Dim ue As Object
        ' ko becomes True once a first grid has been drawn and a second is to follow on the same
        ' page, so the notes block is written only once.
        Dim ko As Boolean
        Dim kq, w3 As Single
        Dim br As New System.Drawing.StringFormat
        Dim sio As System.Drawing.SizeF
        Dim buno As String
        ' The single pen and brush are reused throughout; the brush colour is switched to grey for
        ' the shaded areas.
        Dim kPen7 As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim kBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        buno = ""
        ReDim coords(4)

        ' Any runtime error from here on, such as an index beyond the bounds of the shared tables,
        ' jumps to hyojisonai, which draws a large message instead of the table.
        On Error GoTo hyojisonai
        ' _isCollated marks that the last column range has been drawn. It is cleared on each call
        ' and set by the column-splitting step, and the page-fit test near the end draws a second
        ' grid only while it is False.
        _isCollated = False
        ko = False
        ue = 0
        ' Report type 2 gets a plain header: a 180-unit rule above and below a left-aligned
        ' 12-point title. Every other value gets a grey boxed band with a centred 16-point title.
        If SharedState.HokokusyoBango = 2 Then
            kPen7.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            '                     始点                           終点
            g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontsize = 12
            fnt.Dispose()
            fnt = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            If _sectionIndex = 1 Then
                buno = Messages.ise
            End If
            If _sectionIndex = 2 Then
                buno = Messages.isf
            End If
            ' Only the measured height is used here; it centres the title vertically in the
            ' 10-unit band as top + 5 - height / 2.
            sio = g.MeasureString(buno, fnt, 5000, br)
            kq = SharedState.PLeft + 5
            w3 = _currentY + 5 - sio.Height / 2
            g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            _currentY = _currentY + 10
            g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            kPen7.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The band is filled before its outline is drawn, so the fill does not cover the
            ' border lines.
            kBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            coords(1) = SharedState.PLeft
            coords(2) = _currentY
            coords(3) = 180
            coords(4) = 10
            g.FillRectangle(kBrush, coords(1), coords(2), coords(3), coords(4))
            g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontsize = 16
            fnt.Dispose()
            fnt = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            If _sectionIndex = 1 Then
                buno = Messages.isg
            End If
            If _sectionIndex = 2 Then
                buno = Messages.ish
            End If
            sio = g.MeasureString(buno, fnt, 5000, br)
            ' Centres the title across the 180-unit width; for example, a title 60 units wide
            ' starts at PLeft + 60.
            kq = SharedState.PLeft + (180 - sio.Width) / 2
            w3 = _currentY + 5 - sio.Height / 2
            g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            _currentY = _currentY + 10
            g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            g.DrawLine(kPen7, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(kPen7, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If
        ' Font goes back to 9 points for the notes; the grid later switches to a size scaled by
        ' _detailState.
        fontsize = 9
        fnt.Dispose()
        fnt = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        '数量のマルチ
        _currentY = SharedState.PTop + 6
' Each grid pass starts here, and ebs jumps back here when a second column range is to be drawn
' below the first. On the first pass _currentY was reset to PTop + 6 and reaches PTop + 14 after
' the step further down.
ScreenRepaint_CAD:
        ' _paperSize starts as the total column count and becomes the last column index to draw.
        ' _orientation counts the columns skipped, so each pass draws columns 1 + _orientation
        ' through _paperSize.
        _paperSize = SharedState.HyoList1Count
        ' There are three cases. Fewer than 26 columns fit in one pass. A first pass with 26 or
        ' more draws only the first half. A second pass with 26 to 50 draws the second half and
        ' resets BatchIndex.
        If _paperSize < 26 And BatchIndex = 0 Then
            '総数が25以下の時
            _orientation = 0
            _isCollated = True
        ElseIf _paperSize >= 26 And BatchIndex = 0 Then

            ' Fix(n / 2 + 0.6) rounds half the columns up: 30 columns give Fix(15.6) = 15 and 31
            ' give Fix(16.1) = 16. The reduced _paperSize then falls into the sizing block below.
            _paperSize = Fix((_paperSize) / 2 + 0.6)
            _orientation = 0
            BatchIndex = 1
        ElseIf _paperSize >= 26 And _paperSize < 51 And BatchIndex = 1 Then

            ' Second half: with 31 columns, _orientation is 16 and the pass draws columns 17 to
            ' 31. The scale uses the first half's column count as the cell count, so both halves
            ' share one column width.
            _isCollated = True
            BatchIndex = 0

            _orientation = Fix((_paperSize) / 2 + 0.6)

            _footerState = Fix(_paperSize / 2 + 0.6)
            ' Horizontal scale makes the row-label column plus _footerState data columns, each 15
            ' units wide, exactly fill 165 units; 16 columns give 165 / 255 ≈ 0.647.
            _headerState = 165 / (15 + 15 * _footerState)
            GoTo nft
        End If
        '-----------------------------------------
        If _paperSize < 11 Then
            ' With 10 or fewer columns the cells keep their full 15-unit width, and 10 column
            ' lines are always drawn, so 11 cells fill 165 units with blank columns on the right.
            _footerState = 10
            _headerState = 1
        ElseIf _paperSize < 26 Then
            ' Same formula as the split case; for example, 15 columns give 165 / (15 + 225) =
            ' 0.6875.
            _footerState = _paperSize
            _headerState = 165 / (15 + 15 * _paperSize)
        ElseIf _paperSize >= 26 Then
            ' Reached only when a range of 26 or more is not halved. The constant equals 165 /
            ' 390, the same formula applied to 25 columns, and column lines stop at 25.
            _footerState = 25
            _headerState = 0.4230769230769231
        End If
        '-----------------------------------------
nft:
        ' Vertical scale: each row is 10 units high and all rows together may take at most 220
        ' units. For example, 30 rows give 220 / 300 ≈ 0.733, while 22 rows or fewer keep a scale
        ' of 1.
        If SharedState.HyoList2Count * 10 <= 220 Then
            _tableState = 1
        Else
            _tableState = 220 / (SharedState.HyoList2Count * 10)
        End If

        ' _detailState takes the smaller of the two scales and sets the grid font size, so text
        ' shrinks with whichever direction is more crowded.
        If _headerState > _tableState Then
            _detailState = _tableState
        Else
            _detailState = _headerState
        End If

        ' Moves down to the first note line; _currentY is the vertical centre of each note.
        _currentY = _currentY + 8

        '接合の表示
        If ko = True Then
        Else
            ' The first note depends on the KanaKanriCHK and Kaidate settings. The second depends
            ' on whether the CAD data contains lines with code 9 or 8. A third is added when the
            ' joint option is ticked.
            If _sectionIndex = 1 Then
                buno = Messages.imu

                ' Only the height of this measurement is used; it centres every note line on
                ' _currentY, which moves down 4 units per line.
                sio = g.MeasureString(buno, fnt, 2000, br)
                If SharedState.KanaKanriCHK = True Then
                    If SharedState.Kaidate = 0 Then
                        buno = Messages.isi
                    Else
                        buno = Messages.isj
                    End If
                Else
                    If SharedState.Kaidate = 0 Then
                        buno = Messages.isk
                    Else
                        buno = Messages.isl
                    End If
                End If
                kq = SharedState.PLeft + 10
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)

                ks = 0
                kp = 0
                ' Scans column 0 of CadData rows 1 to LineCount; ks and kp become 1 if any row
                ' holds code 9 or code 8 respectively.
                For kr = 1 To SharedState.LineCount
                    If SharedState.CadData(kr, 0) = 9 Then
                        ks = 1
                    ElseIf SharedState.CadData(kr, 0) = 8 Then
                        kp = 1
                    End If
                Next
                ' With both codes present, Kaidate 0 shows the same text as code 9 alone and
                ' Kaidate 1 shows Messages.isn. With neither code, the second note is skipped and
                ' _currentY does not move.
                If ks = 1 And kp = 1 Then
                    If SharedState.Kaidate = 0 Then
                        buno = Messages.ism
                    ElseIf SharedState.Kaidate = 1 Then
                        buno = Messages.isn
                    End If
                ElseIf ks = 1 And kp = 0 Then
                    buno = Messages.ism
                ElseIf ks = 0 And kp = 1 Then
                    buno = Messages.iso
                Else
                    GoTo kkjp
                End If
                _currentY = _currentY + 4

                kq = SharedState.PLeft + 10
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            ElseIf _sectionIndex = 2 Then
                ' Section 2 picks its first note from KanaKanriCHK alone and, with both codes
                ' present, always shows Messages.isn.
                buno = Messages.imu

                sio = g.MeasureString(buno, fnt, 2000, br)
                If SharedState.KanaKanriCHK = True Then
                    buno = Messages.isp
                Else
                    buno = Messages.qic
                End If
                kq = SharedState.PLeft + 10
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)

                ks = 0
                kp = 0
                For kr = 1 To SharedState.LineCount
                    If SharedState.CadData(kr, 0) = 9 Then
                        ks = 1
                    ElseIf SharedState.CadData(kr, 0) = 8 Then
                        kp = 1
                    End If
                Next
                If ks = 1 And kp = 1 Then
                    buno = Messages.isn
                ElseIf ks = 1 And kp = 0 Then
                    buno = Messages.ism
                ElseIf ks = 0 And kp = 1 Then
                    buno = Messages.iso
                Else
                    GoTo kkjp
                End If
                _currentY = _currentY + 4

                kq = SharedState.PLeft + 10
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)

            End If
kkjp:
            ' The joint note reuses the height measured for the first note to centre itself.
            If Check接合.Checked = True Then
                _currentY = _currentY + 4

                buno = Messages.isq
                kq = SharedState.PLeft + 10
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            End If

            ' Leaves a gap of 3 units before the table top, which _startY records for the vertical
            ' border lines.
            _currentY = _currentY + 3
        End If
        _startY = _currentY

        '表のライン
        kPen7.Width = 0.1

        ' Font size follows the tighter scale; for example, 9 × 0.6875 ≈ 6.2 points for 15
        ' columns.
        fontsize = 9 * _detailState

        fnt.Dispose()
        fnt = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

        '通柱の表示
        If SharedState.Kaidate = 1 Then
            ' When Kaidate is 1, cells whose ToshiHasira entry equals Messages.isr are shaded.
            ' Column k of this pass spans PLeft + k·15·_headerState to one cell further, because
            ' cell 0 is the row-label column. Row r starts 6 units below the table top, past the
            ' header row, plus (r - 1)·10·_tableState.
            For W2 = 1 + _orientation To _paperSize
                For W4 = 1 To SharedState.HyoList2Count
                    If SharedState.ToshiHasira(W2, W4) = Messages.isr Then
                        kBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                        coords(1) = SharedState.PLeft + (W2 - _orientation) * 15 * _headerState
                        coords(2) = _currentY + 6 + (W4 - 1) * 10 * _tableState
                        coords(3) = 15 * _headerState
                        coords(4) = 10 * _tableState
                        g.FillRectangle(kBrush, coords(1), coords(2), coords(3), coords(4))


                    End If
                Next
            Next
        End If
        ' Draws a frame inset by 1 unit in each cell whose SumiHashira entry for the current
        ' section equals Messages.isr. It is drawn after the shading, so the frame stays on top.
        For W2 = 1 + _orientation To _paperSize

            If _sectionIndex = 1 Then
                For W4 = 1 To SharedState.HyoList2Count
                    If SharedState.SumiHashira1(W2, W4) = Messages.isr Then
                        kPen7.Color = Color.Black
                        coords(1) = SharedState.PLeft + 16 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                        coords(2) = _currentY + 7 + (W4 - 1) * 10 * _tableState
                        coords(3) = 13 * _headerState
                        coords(4) = 8 * _tableState
                        g.DrawRectangle(kPen7, coords(1), coords(2), coords(3), coords(4))
                    End If
                Next
            ElseIf _sectionIndex = 2 Then
                For W4 = 1 To SharedState.HyoList2Count
                    If SharedState.SumiHashira2(W2, W4) = Messages.isr Then
                        kPen7.Color = Color.Black
                        coords(1) = SharedState.PLeft + 16 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                        coords(2) = _currentY + 7 + (W4 - 1) * 10 * _tableState
                        coords(3) = 13 * _headerState
                        coords(4) = 8 * _tableState
                        g.DrawRectangle(kPen7, coords(1), coords(2), coords(3), coords(4))
                    End If
                Next
            End If
        Next

        If (_sectionIndex = 1) Then
            ' Truncates every stored result at indices 2 to 51 to two decimals before any test or
            ' formatting; 3.456 becomes 3.45, and a non-numeric or blank entry becomes 0 through
            ' Val. The truncated values are written back to SharedState, so later readers see
            ' them.
            For W2 = 1 To 51 - 1
                For T6 = 1 To 51 - 1

                    SharedState.SetugoKekka1(W2 + 1, T6 + 1) = Fix(CDec(Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1))) * 100) / 100
                    SharedState.SetugoKekka2(W2 + 1, T6 + 1) = Fix(CDec(Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1))) * 100) / 100
                Next
            Next
            ' Index W2 + 1, T6 + 1 skips row and column 1 of the shared tables, which hold the
            ' axis labels read further down.
            For W2 = 1 + _orientation To _paperSize
                For T6 = 1 To SharedState.HyoList2Count

                    ' A cell gets a cross only when the joint option is off or its SetugoSiyo1
                    ' entry equals Messages.hnq, and its value falls in a band whose HDhyojiChk
                    ' flag is 1. Flag 5 covers above 5.6, flag 4 covers (4.7, 5.6], flag 3 (3.7,
                    ' 4.7], flag 2 (2.8, 3.7], flag 1 (1.8, 2.8] and flag 0 (1.6, 1.8]. Because
                    ' And binds tighter than Or, each test also passes when Table3Result1 is
                    ' non-blank and SetugoKekka2 lies in that band. Values of 1.6 or less never
                    ' get a cross.
                    If Check接合.Checked = False OrElse SharedState.SetugoSiyo1(W2 + 1, T6 + 1) = Messages.hnq Then
                        '継ぎ手が表示されていない場合の判定　ここから
                        If SharedState.HDhyojiChk(5) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 5.6 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 5.6)) Then
                            '判定
                        ElseIf SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 4.7 And Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) <= 5.6 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 4.7 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 5.6)) Then
                        ElseIf SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 3.7 And Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) <= 4.7 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 3.7 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 4.7)) Then
                        ElseIf SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 2.8 And Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) <= 3.7 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 2.8 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 3.7)) Then
                        ElseIf SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 1.8 And Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) <= 2.8 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 1.8 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 2.8)) Then
                        ElseIf SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) > 1.6 And Val(SharedState.SetugoKekka1(W2 + 1, T6 + 1)) <= 1.8 Or (SharedState.Table3Result1(W2 + 1, T6 + 1) <> "" And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 1.6 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 1.8)) Then
                        Else
                            GoTo gec
                        End If
                    Else
                        GoTo gec
                    End If
                    ' Draws an X across the cell as two diagonals, using the same cell edges as
                    ' the shading and frames.
                    kPen7.Color = Color.Black
                    coords(1) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                    coords(2) = _currentY + 6 + (T6 - 1) * 10 * _tableState
                    coords(3) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation) * 15 * _headerState
                    coords(4) = _currentY + 6 + T6 * 10 * _tableState
                    g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

                    coords(1) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                    coords(2) = _currentY + 6 + T6 * 10 * _tableState
                    coords(3) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation) * 15 * _headerState
                    coords(4) = _currentY + 6 + (T6 - 1) * 10 * _tableState
                    g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
gec:
                Next
            Next
        ElseIf (_sectionIndex = 2) Then
            For W2 = 1 To 51 - 1
                For T6 = 1 To 51 - 1

                    SharedState.SetugoKekka2(W2 + 1, T6 + 1) = Fix(CDec(Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1))) * 100) / 100
                Next
            Next
            ' Section 2 applies the same bands and flags, but tests only SetugoKekka2 and
            ' SetugoSiyo2.
            For W2 = 1 + _orientation To _paperSize
                For T6 = 1 To SharedState.HyoList2Count

                    If Check接合.Checked = False OrElse SharedState.SetugoSiyo2(W2 + 1, T6 + 1) = Messages.hnq Then
                        '継ぎ手が表示されていない場合の判定　ここから
                        If SharedState.HDhyojiChk(5) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 5.6) Then
                            '判定
                        ElseIf SharedState.HDhyojiChk(4) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 4.7 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 5.6) Then
                        ElseIf SharedState.HDhyojiChk(3) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 3.7 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 4.7) Then
                        ElseIf SharedState.HDhyojiChk(2) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 2.8 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 3.7) Then
                        ElseIf SharedState.HDhyojiChk(1) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 1.8 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 2.8) Then
                        ElseIf SharedState.HDhyojiChk(0) = 1 And (Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) > 1.6 And Val(SharedState.SetugoKekka2(W2 + 1, T6 + 1)) <= 1.8) Then
                        Else
                            GoTo kdjp
                        End If
                    Else
                        GoTo kdjp
                    End If
                    kPen7.Color = Color.Black
                    coords(1) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                    coords(2) = _currentY + 6 + (T6 - 1) * 10 * _tableState
                    coords(3) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation) * 15 * _headerState
                    coords(4) = _currentY + 6 + T6 * 10 * _tableState
                    g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

                    coords(1) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation - 1) * 15 * _headerState
                    coords(2) = _currentY + 6 + T6 * 10 * _tableState
                    coords(3) = SharedState.PLeft + 15 * _headerState + (W2 - _orientation) * 15 * _headerState
                    coords(4) = _currentY + 6 + (T6 - 1) * 10 * _tableState
                    g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
kdjp:
                Next
            Next
        End If

        '表のライン
        g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 165, _currentY)
        ' The header row is 6 units tall, with the column labels centred 3 units below its top
        ' line.
        _currentY = _currentY + 3
        '軸名の表示
        If SharedState.HyoList1Count <> 0 Then
            For W2 = 1 + _orientation To _paperSize

                ' Label source, in priority order: the arbitrary-name menu, the default menu, then
                ' the XAxisLabel mode. The arbitrary-name menu looks up SinData rows with
                ' direction 1 and the number that follows the label's first character.
                If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                    If Val(Mid(SharedState.SetugoKekka1(W2 + 1, 1), 2)) > 0 Then
                        For TL = 1 To SharedState.SinCount
                            ' If several SinData rows match, the last match found wins.
                            If SharedState.SinData(TL, 0) = 1 And SharedState.SinData(TL, 9) = Val(Mid(SharedState.SetugoKekka1(W2 + 1, 1), 2)) Then
                                buno = SharedState.SinData(TL, 18)
                            End If
                        Next
                    Else
                        buno = ""
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                    buno = SharedState.SetugoKekka1(W2 + 1, 1)
                ElseIf SharedState.XAxisLabel = 0 Then
                    buno = SharedState.SetugoKekka1(W2 + 1, 1)
                ElseIf SharedState.XAxisLabel = 3 Then
                    If SharedState.SetugoKekka1(W2 + 1, 1) = "" Then
                        buno = ""
                    Else
                        ' Mode 3 drops the first character of the stored label.
                        buno = Mid(SharedState.SetugoKekka1(W2 + 1, 1), 2)
                    End If
                Else
                    If SharedState.SetugoKekka1(W2 + 1, 1) = "" Then
                        buno = ""
                    Else
                        ' Any other mode converts the label through JikumeiHenko, passing
                        ' direction 1 and the number after the first character, and reads the
                        ' result from JikuNameHen.
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = Val(Mid(SharedState.SetugoKekka1(W2 + 1, 1), 2))
                        SharedState.JikumeiHenko()
                        buno = SharedState.JikuNameHen
                    End If
                End If

                sio = g.MeasureString(buno, fnt, 3000, br)
                ' Centres text in its cell: PLeft + (k + 1)·15·h - (width + 15·h) / 2 equals the
                ' cell's left edge plus half a cell, minus half the text width.
                kq = SharedState.PLeft + ((W2 - _orientation + 1) * 15 * _headerState) - (sio.Width + (15) * _headerState) / 2
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            Next
        End If
        _currentY = _currentY + 3
        g.DrawLine(kPen7, SharedState.PLeft, _currentY, SharedState.PLeft + 165, _currentY)

        ' Each row is 10·_tableState tall: 3 down to the result text, 4 down to the value line,
        ' then 3 to the separator. This matches the cell geometry used for the shading and the
        ' crosses.
        For W4 = 1 To SharedState.HyoList2Count

            _currentY = _currentY + 3 * _tableState

            If maincad.任意軸名ToolStripMenuItem.Checked = True Then
                If Val(Mid(SharedState.SetugoKekka1(1, W4 + 1), 2)) > 0 Then
                    For TL = 1 To SharedState.SinCount
                        ' Row labels use the same rules as column labels, with direction 2 and the
                        ' labels stored in row 1 of SetugoKekka1.
                        If SharedState.SinData(TL, 0) = 2 And SharedState.SinData(TL, 9) = Val(Mid(SharedState.SetugoKekka1(1, W4 + 1), 2)) Then
                            buno = SharedState.SinData(TL, 18)
                        End If
                    Next
                Else
                    buno = ""
                End If
            ElseIf maincad.デフォルトToolStripMenuItem.Checked = True Then
                buno = SharedState.SetugoKekka1(1, W4 + 1)
            ElseIf SharedState.YAxisLabel = 0 Then
                buno = SharedState.SetugoKekka1(1, W4 + 1)
            ElseIf SharedState.YAxisLabel = 3 Then
                If SharedState.SetugoKekka1(1, W4 + 1) = "" Then
                    buno = ""
                Else
                    buno = Mid(SharedState.SetugoKekka1(1, W4 + 1), 2)
                End If
            Else
                If SharedState.SetugoKekka1(1, W4 + 1) = "" Then
                    buno = ""
                Else
                    SharedState.AxisDirection = 2
                    SharedState.AxisNameNumber = Val(Mid(SharedState.SetugoKekka1(1, W4 + 1), 2))
                    SharedState.JikumeiHenko()
                    buno = SharedState.JikuNameHen
                End If
            End If
            sio = g.MeasureString(buno, fnt, 3000, br)
            ' Row labels are centred in the first column, 2·_tableState below the result line, so
            ' they sit midway between the two text lines.
            kq = SharedState.PLeft + 7.5 * _headerState - sio.Width / 2
            w3 = _currentY + 2 * _tableState - sio.Height / 2
            g.DrawString(buno, fnt, Brushes.Black, kq, w3)

            '表のデータ表示
            If SharedState.HyoList1Count <> 0 Then
                For W2 = 1 + _orientation To _paperSize

                    '割裂表示
                    If _sectionIndex = 1 Then
                        '継ぎ手
                        If Check接合.Checked = True Then
                            ' With the joint option on, only cells whose SetugoSiyo entry equals
                            ' Messages.hnq show their Table3Result text. Four other codes map to
                            ' fixed messages, and any other value leaves the cell blank.
                            If SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.hnq Then
                                buno = SharedState.Table3Result1(W2 + 1, W4 + 1)
                            ElseIf SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.hno Then
                                buno = Messages.irz
                            ElseIf SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.hnl Then
                                buno = Messages.isa
                            ElseIf SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.ª Then
                                buno = Messages.isb
                            ElseIf SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.hng Then
                                buno = Messages.isc
                            Else
                                buno = ""
                            End If
                        Else
                            buno = SharedState.Table3Result1(W2 + 1, W4 + 1)
                        End If
                    ElseIf _sectionIndex = 2 Then
                        '継ぎ手
                        If Check接合.Checked = True Then
                            If SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.hnq Then
                                buno = SharedState.Table3Result2(W2 + 1, W4 + 1)
                            ElseIf SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.hno Then
                                buno = Messages.irz
                            ElseIf SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.hnl Then
                                buno = Messages.isa
                            ElseIf SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.ª Then
                                buno = Messages.isb
                            ElseIf SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.hng Then
                                buno = Messages.isc
                            Else
                                buno = ""
                            End If
                        Else
                            buno = SharedState.Table3Result2(W2 + 1, W4 + 1)
                        End If
                    End If
                    ' A text equal to Messages.isd is shown as Messages.hwy; the hardware list
                    ' header applies the same swap.
                    If buno = Messages.isd Then
                        buno = Messages.hwy
                    End If

                    sio = g.MeasureString(buno, fnt, 3000, br)
                    kq = SharedState.PLeft + ((W2 - _orientation + 1) * 15 * _headerState) - (sio.Width + (15) * _headerState) / 2
                    w3 = _currentY - sio.Height / 2
                    g.DrawString(buno, fnt, Brushes.Black, kq, w3)

                Next
            End If

            ' Moves down to the second text line of the row.
            _currentY = _currentY + 4 * _tableState
            If SharedState.HyoList1Count <> 0 Then
                For W2 = 1 + _orientation To _paperSize

                    If _sectionIndex = 1 Then
                        If Check接合.Checked = True Then
                            ' The second line shows the truncated result formatted with
                            ' Messages.ieo. It appears only where the result text is non-blank and
                            ' its first character differs from Messages.imu, and in joint mode
                            ' only for Messages.hnq cells.
                            If SharedState.SetugoSiyo1(W2 + 1, W4 + 1) = Messages.hnq Then
                                If SharedState.Table3Result1(W2 + 1, W4 + 1) = "" _
                                Then
                                    buno = ""
                                ElseIf VB.Left(SharedState.Table3Result1(W2 + 1, W4 + 1), 1) = Messages.imu Then
                                    buno = ""
                                Else
                                    buno = Format(SharedState.SetugoKekka1(W2 + 1, W4 + 1), Messages.ieo)
                                End If
                            Else
                                buno = ""
                            End If
                        Else
                            If SharedState.Table3Result1(W2 + 1, W4 + 1) = "" _
                            Then
                                buno = ""
                            ElseIf VB.Left(SharedState.Table3Result1(W2 + 1, W4 + 1), 1) = Messages.imu Then
                                buno = ""
                            Else
                                buno = Format(SharedState.SetugoKekka1(W2 + 1, W4 + 1), Messages.ieo)
                            End If
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If Check接合.Checked = True Then
                            If SharedState.SetugoSiyo2(W2 + 1, W4 + 1) = Messages.hnq Then
                                If SharedState.Table3Result2(W2 + 1, W4 + 1) = "" Then
                                    buno = ""
                                ElseIf VB.Left(SharedState.Table3Result2(W2 + 1, W4 + 1), 1) = Messages.imu Then
                                    buno = ""
                                Else
                                    buno = Format(SharedState.SetugoKekka2(W2 + 1, W4 + 1), Messages.ieo)
                                End If
                            Else
                                buno = ""
                            End If
                        Else
                            If SharedState.Table3Result2(W2 + 1, W4 + 1) = "" _
                            Then
                                buno = ""
                            ElseIf VB.Left(SharedState.Table3Result2(W2 + 1, W4 + 1), 1) = Messages.imu Then
                                buno = ""
                            Else
                                buno = Format(SharedState.SetugoKekka2(W2 + 1, W4 + 1), Messages.ieo)
                            End If
                        End If
                    End If

                    sio = g.MeasureString(buno, fnt, 3000, br)
                    ' Values are right-aligned 3·_headerState inside the cell's right edge.
                    kq = SharedState.PLeft + ((W2 - _orientation + 1) * 15 * _headerState) - 3 * _headerState - sio.Width
                    w3 = _currentY - sio.Height / 2
                    g.DrawString(buno, fnt, Brushes.Black, kq, w3)
                Next
            End If
            ' Separators go between rows only; the bottom line is drawn once, after the loop.
            If W4 < SharedState.HyoList2Count Then
                _currentY = _currentY + 3 * _tableState

                coords(1) = SharedState.PLeft
                coords(2) = _currentY
                coords(3) = SharedState.PLeft + 165
                coords(4) = _currentY
                g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
            End If
        Next


        ' Closes the last row with its final 3·_tableState before drawing the bottom line.
        _currentY = _currentY + 3 * _tableState

        coords(1) = SharedState.PLeft
        coords(2) = _currentY
        coords(3) = SharedState.PLeft + 165
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))


        ' Left and right borders run from _startY, the top of the header row, down to the bottom
        ' line.
        coords(1) = SharedState.PLeft
        coords(2) = _startY
        coords(3) = SharedState.PLeft
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

        coords(1) = SharedState.PLeft + 165
        coords(2) = _startY
        coords(3) = SharedState.PLeft + 165
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

        ' Draws _footerState interior column lines at multiples of 15·_headerState, so with fewer
        ' than 11 columns the grid still shows 10 columns.
        For W2 = 1 To _footerState
            coords(1) = SharedState.PLeft + W2 * 15 * _headerState
            coords(2) = _startY
            coords(3) = SharedState.PLeft + W2 * 15 * _headerState
            coords(4) = _currentY
            g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
        Next
        ' _bottomOffset is the height of the grid just drawn, from its top line to its bottom
        ' line.
        _bottomOffset = _currentY - _startY

        ' A second grid is drawn below only while the split is pending and one more grid of equal
        ' height, plus 15 units, would end at or above 250. For example, _currentY 130 with a
        ' height of 100 gives 245, which passes.
        If _isCollated = False And _currentY + _bottomOffset + 15 <= (265 * 1) - 15 Then '250mm制限
            ' Setting ko suppresses the notes block on the next pass.
            ko = True
            GoTo ebs
        Else
            ' After a first half that did not fit, BatchIndex is still 1, so a later call draws
            ' the second half from the top.
            GoTo gyb
        End If
        '-----
ebs:
        If ue = 1 Then
            GoTo nen
        Else
            ' ue is always 0 at this point, so control loops back for the second column range.
            GoTo ScreenRepaint_CAD
        End If
gyb:
        ' Ticking Check金物数量 skips the hardware list; nen only releases the drawing objects.
        If Check金物数量.Checked = True Then
            GoTo nen
        End If
        _currentY = _currentY + 3
        _blockStartY = _currentY
        coords(1) = SharedState.PLeft
        coords(2) = _currentY
        ' The list spans 11 cells of 15·_headerState, the same cell width as the grid, so it lines
        ' up with the grid's first 11 cells.
        coords(3) = SharedState.PLeft + 165 * _headerState
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
        _currentY = _currentY + 3
        '-金物一覧表

        For W2 = 0 To 10
            ' The header row comes from row 0 of KanaITIRAN, and the next row from row 1 or 2
            ' depending on the section.
            buno = SharedState.KanaITIRAN(0, W2)
            If buno = Messages.isd Then
                buno = Messages.hwy
            End If

            sio = g.MeasureString(buno, fnt, 3000, br)
            kq = SharedState.PLeft + ((W2 + 1) * 15 * _headerState) - (sio.Width + (15) * _headerState) / 2
            w3 = _currentY - sio.Height / 2
            g.DrawString(buno, fnt, Brushes.Black, kq, w3)
        Next
        _currentY = _currentY + 3
        coords(1) = SharedState.PLeft
        coords(2) = _currentY
        coords(3) = SharedState.PLeft + 165 * _headerState
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
        _currentY = _currentY + 3
        If _sectionIndex = 1 Then
            For W2 = 0 To 10
                buno = SharedState.KanaITIRAN(1, W2)
                sio = g.MeasureString(buno, fnt, 3000, br)
                kq = SharedState.PLeft + ((W2 + 1) * 15 * _headerState) - (sio.Width + (15) * _headerState) / 2
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)
            Next
        ElseIf _sectionIndex = 2 Then
            For W2 = 0 To 10
                buno = SharedState.KanaITIRAN(2, W2)
                sio = g.MeasureString(buno, fnt, 3000, br)
                kq = SharedState.PLeft + ((W2 + 1) * 15 * _headerState) - (sio.Width + (15) * _headerState) / 2
                w3 = _currentY - sio.Height / 2
                g.DrawString(buno, fnt, Brushes.Black, kq, w3)

            Next
        End If
        _currentY = _currentY + 3

        coords(1) = SharedState.PLeft
        coords(2) = _currentY
        coords(3) = SharedState.PLeft + 165 * _headerState
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

        coords(1) = SharedState.PLeft
        coords(2) = _blockStartY
        coords(3) = SharedState.PLeft
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

        coords(1) = SharedState.PLeft + 165 * _headerState
        coords(2) = _blockStartY
        coords(3) = SharedState.PLeft + 165 * _headerState
        coords(4) = _currentY
        g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))

        ' Ten interior lines divide the list into its 11 cells.
        For W2 = 1 To 10
            coords(1) = SharedState.PLeft + W2 * 15 * _headerState
            coords(2) = _blockStartY
            coords(3) = SharedState.PLeft + W2 * 15 * _headerState
            coords(4) = _currentY
            g.DrawLine(kPen7, coords(1), coords(2), coords(3), coords(4))
        Next

        ' Leaves a 3-unit gap below the list in _currentY before releasing the drawing objects.
        _currentY = _currentY + 3
        fnt.Dispose()
        br.Dispose()
        kPen7.Dispose()
        kBrush.Dispose()
        Exit Sub

' On any error, Messages.iqx is drawn in 72-point bold silver, centred on x = 105 and PTop + 140,
' in the font family named by Messages.ә. It then falls through to nen to release the drawing
' objects.
hyojisonai:
        fontsize = 72
        fnt.Dispose()
        fnt = New Font(Messages.ә, fontsize, FontStyle.Bold)
        buno = Messages.iqx
        sio = g.MeasureString(buno, fnt, 5000, br)
        kq = 105 - sio.Width / 2
        w3 = SharedState.PTop + 140 - (sio.Height / 2)

        g.DrawString(buno, fnt, Brushes.Silver, kq, w3)
' Shared exit for the skipped hardware list and for the error path; the normal path disposes the
' same four objects before Exit Sub.
nen:
        fnt.Dispose()
        br.Dispose()
        kPen7.Dispose()
        kBrush.Dispose()

    End Sub
End Class
End Namespace
