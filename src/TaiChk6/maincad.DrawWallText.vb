' Draws the magenta label for one wall, the row of SavedCadData picked by _rowIndex, onto Canvas.
' It first marks both wall endpoints with filled squares, then runs a chain of filters that leave
' early for zero-strength walls, short walls and walls that fail an opening check. Next it builds
' the label from whichever wall menu item is checked and from SharedState settings. Finally it
' places the text according to column 12 under a temporarily flipped y axis. Along the way it
' writes SharedState fields (SumSyahen, RenkabeDATAChk, the W* wall fields) that the checks it
' calls read.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '**************************************
    '　　壁文字描画
    '**************************************
    Private Sub DrawWallText()
        ' Only indexes 1 to 4 are used; they hold the row's x1, y1, x2, y2, taken from columns 1
        ' to 4.
        Dim aXpos(4) As Integer
        Dim fnt As Font
        Dim intFontSize As Integer
        Dim cnt As Integer

        cnt = 0
        ' The base size of 220 is kept while scaleFactor is at most 0.04; above that it shrinks in
        ' inverse proportion. For example, scaleFactor 0.08 gives Fix(220 * 0.04 / 0.08) = 110.
        intFontSize = 220
        If SharedState.scaleFactor > 0.04 Then
            intFontSize = Fix(intFontSize * 0.04 / SharedState.scaleFactor)
        End If
        ' The font is created before the Try, so the Finally block can always dispose it.
        fnt = New Font(Messages.hqg, intFontSize, FontStyle.Regular)

        Dim b As System.Drawing.SolidBrush
        Dim d As System.Drawing.Pen
        Dim x As Single
        Dim y As Single
        Dim f As Single

        Dim F2 As New System.Drawing.StringFormat

        ' RGB(255, 0, 255) is an OLE colour value that FromOle turns into magenta; the brush is
        ' the one used for both the markers and the text.
        d = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 00, 255)))
        b = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 00, 255)))
        Try

        Dim sizz2 As System.Drawing.SizeF
        Dim mojiretu As String = ""
        ' The 160 by 160 squares are centred on each endpoint (offset 80 each way). They are drawn
        ' before the strength check below, so the markers still appear on walls whose label is
        ' skipped.
        If SharedState.TaiShindanKOHO < 3 Then
            For cnt = 1 To 4
                aXpos(cnt) = Int(Val(SavedCadData(_rowIndex, cnt)))
            Next
            Canvas.FillRectangle(b, aXpos(1) - 80, aXpos(2) - 80, 160, 160)
            Canvas.FillRectangle(b, aXpos(3) - 80, aXpos(4) - 80, 160, 160)
        End If

        ' A zero value in column 14 means no label. Exit Sub inside the Try still runs the Finally
        ' block, so every early exit below still releases the drawing objects.
        If Val(SavedCadData(_rowIndex, 14)) = 0 Then
            Exit Sub
        End If

        ' Wall length is the truncated Euclidean distance between the endpoints; for (0,0) to
        ' (600,800) it is 1000. The value is stored in SharedState for later checks to read.
        SharedState.SumSyahen = Fix(Math.Sqrt((SavedCadData(_rowIndex, 3) - SavedCadData(_rowIndex, 1)) ^ 2 + (SavedCadData(_rowIndex, 4) - SavedCadData(_rowIndex, 2)) ^ 2))
        ' Unless Miman900Chk is set, a wall shorter than 899 is labelled only when DFRenkabe is on
        ' and RenkabeChk accepts the row.
        If SharedState.Miman900Chk = False Then '792追加
            If SharedState.SumSyahen < 899 Then
                If SharedState.DFRenkabe = False Then
                    Exit Sub
                Else
                    ' Slots 0 to 6 must be filled from columns 0, 1, 2, 3, 4, 8 and 12 before
                    ' RenkabeChk is called, since it reads them from SharedState and reports
                    ' through Renkabe.
                    SharedState.RenkabeDATAChk(0) = SavedCadData(_rowIndex, 0)
                    SharedState.RenkabeDATAChk(1) = SavedCadData(_rowIndex, 1)
                    SharedState.RenkabeDATAChk(2) = SavedCadData(_rowIndex, 2)
                    SharedState.RenkabeDATAChk(3) = SavedCadData(_rowIndex, 3)
                    SharedState.RenkabeDATAChk(4) = SavedCadData(_rowIndex, 4)
                    SharedState.RenkabeDATAChk(5) = SavedCadData(_rowIndex, 8)
                    SharedState.RenkabeDATAChk(6) = SavedCadData(_rowIndex, 12)
                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then
                        Exit Sub
                    End If
                End If
            ElseIf SharedState.SumSyahen < 599 Then
                If SharedState.DFRenkabe = False Then
                    Exit Sub
                Else
                    SharedState.RenkabeDATAChk(0) = SavedCadData(_rowIndex, 0)
                    SharedState.RenkabeDATAChk(1) = SavedCadData(_rowIndex, 1)
                    SharedState.RenkabeDATAChk(2) = SavedCadData(_rowIndex, 2)
                    SharedState.RenkabeDATAChk(3) = SavedCadData(_rowIndex, 3)
                    SharedState.RenkabeDATAChk(4) = SavedCadData(_rowIndex, 4)
                    SharedState.RenkabeDATAChk(5) = SavedCadData(_rowIndex, 8)
                    SharedState.RenkabeDATAChk(6) = SavedCadData(_rowIndex, 12)
                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' A positive column 20 marks a wall with an opening. Slot 7 also receives that value, and
        ' the row must pass the opening check chosen by 耐力低減計算, or no label is drawn.
        If Val(SavedCadData(_rowIndex, 20)) > 0 Then
            SharedState.RenkabeDATAChk(0) = Val(SavedCadData(_rowIndex, 0))
            SharedState.RenkabeDATAChk(1) = Val(SavedCadData(_rowIndex, 1))
            SharedState.RenkabeDATAChk(2) = Val(SavedCadData(_rowIndex, 2))
            SharedState.RenkabeDATAChk(3) = Val(SavedCadData(_rowIndex, 3))
            SharedState.RenkabeDATAChk(4) = Val(SavedCadData(_rowIndex, 4))
            SharedState.RenkabeDATAChk(5) = Val(SavedCadData(_rowIndex, 8))
            SharedState.RenkabeDATAChk(6) = Val(SavedCadData(_rowIndex, 12))
            SharedState.RenkabeDATAChk(7) = Val(SavedCadData(_rowIndex, 20))
            ' With mode 1, RunLineChecks always decides, and its verdict is read from
            ' KaikokabeKeisanChk. With mode 2, column 64 of SharedState.CadData set to 1 switches
            ' to RunKaikokabeCheck and KaikokabeKeisanChk2. Any other mode skips the check
            ' entirely.
            If SharedState.耐力低減計算 = 1 Then
                RunLineChecks()
                If SharedState.KaikokabeKeisanChk = False Then
                    Exit Sub
                End If
            ElseIf SharedState.耐力低減計算 = 2 Then
                If Val(SharedState.CadData(_rowIndex, 64)) = 1 Then
                    RunKaikokabeCheck()
                    If SharedState.KaikokabeKeisanChk2 = False Then
                        Exit Sub
                    End If
                Else
                    RunLineChecks()
                    If SharedState.KaikokabeKeisanChk = False Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Text mode applies when any of the three wall-spec menu items is checked. A first pass
        ' picks a base label, then a second pass driven by WallUsageDisplay may replace it or add
        ' to it.
        If 壁仕様接合ToolStripMenuItem.Checked = True Or _
            壁仕様ToolStripMenuItem.Checked = True Or 壁仕様精密窓掃出ToolStripMenuItem.Checked = True Then
            ' For TaiShindan 1 walls with openings, column 21 set to 1 or 2 selects the label.
            ' Under TairyokuKeisan 22, the sum of CadData columns 62 and 63 is appended when it is
            ' positive; for example, 0.5 + 0.25 appends 0.75 in the ieo format.
            If SharedState.TaiShindan = 1 And SavedCadData(_rowIndex, 20) >= 1 Then
                If Val(SavedCadData(_rowIndex, 21)) = 1 Then
                    mojiretu = Messages.ixd
                End If
                If Val(SavedCadData(_rowIndex, 21)) = 2 Then
                    mojiretu = Messages.ixe
                End If

                If SharedState.TairyokuKeisan = 22 And _
                (Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63))) > 0 Then
                    mojiretu = mojiretu + Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo)
                End If
            ElseIf SharedState.TaiShindan = 2 And Val(SavedCadData(_rowIndex, 20)) >= 1 And 壁仕様精密窓掃出ToolStripMenuItem.Checked = True Then
                If Val(SavedCadData(_rowIndex, 21)) = 1 Then
                    mojiretu = Messages.ixd
                End If
                If Val(SavedCadData(_rowIndex, 21)) = 2 Then
                    mojiretu = Messages.ixe
                End If

                If Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)) > 0 Then
                    mojiretu = mojiretu + Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo)
                End If
            Else

                ' Column 9 codes 1 to 40 each map to their own message. The tests are mutually
                ' exclusive, so at most one matches; any other code leaves mojiretu empty at this
                ' point.
                If SavedCadData(_rowIndex, 9) = 1 Then
                    mojiretu = Messages.iqy
                End If
                If SavedCadData(_rowIndex, 9) = 2 Then
                    mojiretu = Messages.iqz
                End If
                If SavedCadData(_rowIndex, 9) = 3 Then
                    mojiretu = Messages.ira
                End If
                If SavedCadData(_rowIndex, 9) = 4 Then
                    mojiretu = Messages.irb
                End If
                If SavedCadData(_rowIndex, 9) = 5 Then
                    mojiretu = Messages.irc
                End If
                If SavedCadData(_rowIndex, 9) = 6 Then
                    mojiretu = Messages.ird
                End If
                If SavedCadData(_rowIndex, 9) = 7 Then
                    mojiretu = Messages.ire
                End If
                If SavedCadData(_rowIndex, 9) = 8 Then
                    mojiretu = Messages.irf
                End If
                If SavedCadData(_rowIndex, 9) = 9 Then
                    mojiretu = Messages.irg
                End If
                If SavedCadData(_rowIndex, 9) = 10 Then
                    mojiretu = Messages.irh
                End If
                If SavedCadData(_rowIndex, 9) = 11 Then
                    mojiretu = Messages.iri
                End If
                If SavedCadData(_rowIndex, 9) = 12 Then
                    mojiretu = Messages.irj
                End If
                If SavedCadData(_rowIndex, 9) = 13 Then
                    mojiretu = Messages.irk
                End If
                If SavedCadData(_rowIndex, 9) = 14 Then
                    mojiretu = Messages.qib
                End If
                If SavedCadData(_rowIndex, 9) = 15 Then
                    mojiretu = Messages.irl
                End If
                If SavedCadData(_rowIndex, 9) = 16 Then
                    mojiretu = Messages.irm
                End If
                If SavedCadData(_rowIndex, 9) = 17 Then
                    mojiretu = Messages.irn
                End If
                If SavedCadData(_rowIndex, 9) = 18 Then
                    mojiretu = Messages.iro
                End If

                If SavedCadData(_rowIndex, 9) = 19 Then
                    mojiretu = Messages.iup
                End If
                If SavedCadData(_rowIndex, 9) = 20 Then
                    mojiretu = Messages.iuq
                End If
                If SavedCadData(_rowIndex, 9) = 21 Then
                    mojiretu = Messages.iur
                End If
                If SavedCadData(_rowIndex, 9) = 22 Then
                    mojiretu = Messages.ius
                End If
                If SavedCadData(_rowIndex, 9) = 23 Then
                    mojiretu = Messages.iut
                End If
                If SavedCadData(_rowIndex, 9) = 24 Then
                    mojiretu = Messages.iuu
                End If
                If SavedCadData(_rowIndex, 9) = 25 Then
                    mojiretu = Messages.iuv
                End If
                If SavedCadData(_rowIndex, 9) = 26 Then
                    mojiretu = Messages.iuw
                End If
                If SavedCadData(_rowIndex, 9) = 27 Then
                    mojiretu = Messages.iux
                End If
                If SavedCadData(_rowIndex, 9) = 28 Then
                    mojiretu = Messages.iuy
                End If
                If SavedCadData(_rowIndex, 9) = 29 Then
                    mojiretu = Messages.iuz
                End If
                If SavedCadData(_rowIndex, 9) = 30 Then
                    mojiretu = Messages.iva
                End If
                If SavedCadData(_rowIndex, 9) = 31 Then
                    mojiretu = Messages.ivb
                End If
                If SavedCadData(_rowIndex, 9) = 32 Then
                    mojiretu = Messages.ivc
                End If
                If SavedCadData(_rowIndex, 9) = 33 Then
                    mojiretu = Messages.ivd
                End If
                If SavedCadData(_rowIndex, 9) = 34 Then
                    mojiretu = Messages.ive
                End If
                If SavedCadData(_rowIndex, 9) = 35 Then
                    mojiretu = Messages.ivf
                End If
                If SavedCadData(_rowIndex, 9) = 36 Then
                    mojiretu = Messages.ivg
                End If
                If SavedCadData(_rowIndex, 9) = 37 Then
                    mojiretu = Messages.ivh
                End If
                If SavedCadData(_rowIndex, 9) = 38 Then
                    mojiretu = Messages.ivi
                End If
                If SavedCadData(_rowIndex, 9) = 39 Then
                    mojiretu = Messages.ivj
                End If
                If SavedCadData(_rowIndex, 9) = 40 Then
                    mojiretu = Messages.ivk
                End If
            End If

            ' The precise-window TaiShindan 2 case keeps its first-pass label untouched. The other
            ' branches are tried in order, and only the first one whose condition holds runs.
            If SharedState.TaiShindan = 2 And Val(SavedCadData(_rowIndex, 20)) >= 1 And 壁仕様精密窓掃出ToolStripMenuItem.Checked = True Then
                'Do Nothing
            ElseIf SharedState.WallUsageDisplay = 1 Then
                ' Display mode 1 replaces the label from column 16 (codes 1, 21, 2, 3, 4) and
                ' appends ixj when column 25 is 1. An unmatched code leaves the first-pass label
                ' in place, still with that suffix.
                If SavedCadData(_rowIndex, 16) = 1 Then
                    mojiretu = Messages.isz
                End If
                If SavedCadData(_rowIndex, 16) = 21 Then
                    mojiretu = Messages.ixi
                End If
                If SavedCadData(_rowIndex, 16) = 2 Then
                    mojiretu = Messages.irz
                End If
                If SavedCadData(_rowIndex, 16) = 3 Then
                    mojiretu = Messages.isa
                End If
                If SavedCadData(_rowIndex, 16) = 4 Then
                    mojiretu = Messages.isb
                End If

                If SavedCadData(_rowIndex, 25) = 1 Then
                    mojiretu = mojiretu + Messages.ixj
                End If
            ElseIf SharedState.WallUsageDisplay = 2 Then
                ' Display mode 2 works the same way, using column 23 for the label and column 26
                ' for the suffix.
                If SavedCadData(_rowIndex, 23) = 1 Then
                    mojiretu = Messages.isz
                End If
                If SavedCadData(_rowIndex, 23) = 2 Then
                    mojiretu = Messages.irz
                End If
                If SavedCadData(_rowIndex, 23) = 3 Then
                    mojiretu = Messages.isa
                End If

                If SavedCadData(_rowIndex, 26) = 1 Then
                    mojiretu = mojiretu + Messages.ixj
                End If
            ElseIf SharedState.WallUsageDisplay = 3 Then

                ' Display mode 3 only appends to the first-pass label. A column 9 code above
                ' FloorDisplayNo + 20 (for example 22 when FloorDisplayNo is 1) picks ixf when
                ' column 25 is also 1, and ixg otherwise. Column 25 alone picks ixh.
                If SavedCadData(_rowIndex, 9) > SharedState.FloorDisplayNo + 20 And SavedCadData(_rowIndex, 25) = 1 Then
                    mojiretu = mojiretu + Messages.ixf
                ElseIf SavedCadData(_rowIndex, 9) > SharedState.FloorDisplayNo + 20 Then
                    mojiretu = mojiretu + Messages.ixg
                ElseIf SavedCadData(_rowIndex, 25) = 1 Then
                    mojiretu = mojiretu + Messages.ixh
                End If


            ElseIf SharedState.WallUsageDisplay = 4 Then
                ' Display mode 4 uses column 18 for the label and column 24 for the suffix. Mode 6
                ' leaves the label as it is.
                If SavedCadData(_rowIndex, 18) = 1 Then
                    mojiretu = Messages.isz
                End If
                If SavedCadData(_rowIndex, 18) = 2 Then
                    mojiretu = Messages.irz
                End If
                If SavedCadData(_rowIndex, 18) = 3 Then
                    mojiretu = Messages.isa
                End If

                If SavedCadData(_rowIndex, 24) = 1 Then
                    mojiretu = mojiretu + Messages.ixj
                End If
            ElseIf SharedState.WallUsageDisplay = 6 Then

            ElseIf SharedState.TaiShindan = 2 And 壁仕様ToolStripMenuItem.Checked = False Then
                ' Str puts a leading space before positive numbers and Trim$ removes it, so the
                ' three codes are joined as digits; columns 16, 21 and 18 holding 3, 1 and 2 give
                ' "312".
                mojiretu = mojiretu + Trim$(Str(SavedCadData(_rowIndex, 16))) + Trim$(Str(SavedCadData(_rowIndex, 21))) + Trim$(Str(SavedCadData(_rowIndex, 18)))
            ElseIf SharedState.TaiShindan = 1 And 壁仕様ToolStripMenuItem.Checked = False Then
                ' Only walls without openings get codes here. A zero in column 16 falls back to
                ' WWSetugoNo for the current Kaisu. When column 8 is 1, a zero in column 23
                ' likewise falls back to KisoBunRui.
                If SavedCadData(_rowIndex, 20) = 0 Then
                    If Val(SavedCadData(_rowIndex, 16)) = 0 Then
                        mojiretu = mojiretu + Trim$(Str(SharedState.WWSetugoNo(SharedState.Kaisu)))
                    Else
                        mojiretu = mojiretu + Trim$(Str(SavedCadData(_rowIndex, 16)))
                    End If
                    If SavedCadData(_rowIndex, 8) = 1 Then
                        If Val(SavedCadData(_rowIndex, 23)) = 0 Then
                            mojiretu = mojiretu + Trim$(Str(SharedState.KisoBunRui))
                        Else
                            mojiretu = mojiretu + Trim$(Str(SavedCadData(_rowIndex, 23)))
                        End If
                    End If
                End If
            End If
        Else
            ' With no wall-spec item checked, the label is a number, chosen by whichever of the
            ' four value menu items is checked; if none is, the string stays empty.
            If 壁基準ToolStripMenuItem.Checked = True Then '2303


                If SavedCadData(_rowIndex, 20) = 0 Then
                    ' Column 14 is truncated, not rounded, to one decimal, so 2.57 shows as 2.5.
                    mojiretu = Format(Fix(Val(SavedCadData(_rowIndex, 14)) * 10) / 10, Messages.idb)
                ElseIf SharedState.TaiShindan = 1 Then
                    If SavedCadData(_rowIndex, 21) = 1 Then
                        mojiretu = Messages.ipo
                    End If
                    If SavedCadData(_rowIndex, 21) = 2 Then
                        mojiretu = Messages.iph
                    End If
                Else

                    Dim v1 As Single
                    Dim hi As Single
                    ' Axis-aligned walls use the plain coordinate difference, and diagonal walls
                    ' use the truncated distance. Either way the result is in metres and is capped
                    ' at 3.
                    If SavedCadData(_rowIndex, 1) = SavedCadData(_rowIndex, 3) Then
                        v1 = Abs(Val(SavedCadData(_rowIndex, 4)) - Val(SavedCadData(_rowIndex, 2))) / 1000
                    ElseIf SavedCadData(_rowIndex, 2) = SavedCadData(_rowIndex, 4) Then
                        v1 = Abs(Val(SavedCadData(_rowIndex, 3)) - Val(SavedCadData(_rowIndex, 1))) / 1000
                    Else
                        v1 = Fix(Math.Sqrt((Val(SavedCadData(_rowIndex, 3)) - Val(SavedCadData(_rowIndex, 1))) ^ 2 + (Val(SavedCadData(_rowIndex, 4)) - Val(SavedCadData(_rowIndex, 2))) ^ 2)) / 1000
                    End If
                    If v1 > 3 Then
                        v1 = 3
                    End If
                    ' The per-metre factor is 0.40 or 0.20 divided by the length, cut to two
                    ' decimals. For v1 = 2 with column 21 = 1, hi = Fix(20) / 100 = 0.20, and a
                    ' column 14 of 2.5 then gives Fix(2.5 * 0.2 * 100) / 100 = 0.5.
                    If SavedCadData(_rowIndex, 21) = 1 Then
                        hi = Fix(40 / (v1)) / 100
                    Else
                        hi = Fix(20 / (v1)) / 100
                    End If

                    hi = Fix(Val(SavedCadData(_rowIndex, 14)) * hi * 100) / 100
                    mojiretu = Format(hi, Messages.ieo)
                End If
            ElseIf 壁算定ToolStripMenuItem.Checked = True Then
                ' The row's values are copied into the SharedState W* fields. KabeTairyokuTeigen
                ' is called only after these and JokaiChk2 are set, and the reduction factors read
                ' after the call come from SharedState.
                SharedState.WWCount = SavedCadData(_rowIndex, 8)
                SharedState.WSetugoNo = SavedCadData(_rowIndex, 16)
                SharedState.WRekaNo = SavedCadData(_rowIndex, 18)
                SharedState.WKaikoHaba = SavedCadData(_rowIndex, 20)
                SharedState.WKaikoBetu = SavedCadData(_rowIndex, 21)
                SharedState.WKabeTiryoku = SavedCadData(_rowIndex, 14)
                If SavedCadData(_rowIndex, 1) = SavedCadData(_rowIndex, 3) Then
                    SharedState.WKabeNagasa = Abs(Val(SavedCadData(_rowIndex, 4)) - Val(SavedCadData(_rowIndex, 2))) / 1000
                ElseIf SavedCadData(_rowIndex, 2) = SavedCadData(_rowIndex, 4) Then
                    SharedState.WKabeNagasa = Abs(Val(SavedCadData(_rowIndex, 3)) - Val(SavedCadData(_rowIndex, 1))) / 1000
                Else
                    SharedState.WKabeNagasa = Fix(Math.Sqrt((Val(SavedCadData(_rowIndex, 3)) - Val(SavedCadData(_rowIndex, 1))) ^ 2 + (Val(SavedCadData(_rowIndex, 4)) - Val(SavedCadData(_rowIndex, 2))) ^ 2)) / 1000
                End If
                If SharedState.WKabeNagasa > 3 Then SharedState.WKabeNagasa = 3
                f = SharedState.WKabeNagasa

                If Val(SavedCadData(_rowIndex, 23)) = 0 Then
                    SharedState.WKisoBunRui = SharedState.KisoBunRui
                Else
                    SharedState.WKisoBunRui = SavedCadData(_rowIndex, 23)
                End If

                ' With JokaiChk1 on, CheckCadIntersections runs for column 8 equal to 1 in a
                ' one-storey model (Kaidate 1) and for column 8 up to 2 in a two-storey model
                ' (Kaidate 2).
                If SharedState.JokaiChk1 = True Then
                    SharedState.JokaiChk2 = True
                    If SharedState.Kaidate = 1 And SavedCadData(_rowIndex, 8) = 1 Then
                        CheckCadIntersections()
                    End If
                    If SharedState.Kaidate = 2 And SavedCadData(_rowIndex, 8) <= 2 Then
                        CheckCadIntersections()
                    End If
                Else
                    SharedState.JokaiChk2 = False
                End If

                SharedState.KabeTairyokuTeigen()

                ' Strength is column 14 times the capped length f. The f = 1 branch gives the same
                ' product.
                If f <> 1 Then
                    x = SavedCadData(_rowIndex, 14) * f
                Else
                    x = SavedCadData(_rowIndex, 14)
                End If

                ' The opening factor applies only strictly between 0 and 1; 0 and values of 1 or
                ' more leave x unchanged.
                If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then
                    x = x * SharedState.WKaikoTeigen
                End If
                ' Forcing WRekaTeigen to 1 means that under TaiShindan 1 only a joint factor below
                ' 1 can lower x. Otherwise the smaller of the two factors is used.
                If SharedState.TaiShindan = 1 Then
                    SharedState.WRekaTeigen = 1 '1404
                End If
                If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then
                    x = CSng(x * SharedState.WSetugoTeigen)
                Else
                    x = CSng(x * SharedState.WRekaTeigen)
                End If    'カットマークの強度表示
                ' Walking an example: 2.5 strength with f = 2 gives 5, an opening factor of 0.8
                ' gives 4, and a joint factor of 0.9 gives 3.6. Adding 0.1 before Fix keeps values
                ' such as 3.5999999 from dropping to 3.59.
                If SharedState.TaiShindan = 1 Then
                    If SavedCadData(_rowIndex, 20) = 0 Then
                        x = Fix(x * 100 + 0.1) / 100
                        mojiretu = Format(x, Messages.ieo)
                    ElseIf Val(SavedCadData(_rowIndex, 21)) = 1 Then
                        If f <> 1 Then
                            x = 0.6 * f
                        Else
                            x = 0.6
                        End If
                        x = Fix(x * 100 + 0.1) / 100
                        mojiretu = Format(x, Messages.ieo)
                    ElseIf Val(SavedCadData(_rowIndex, 21)) = 2 Then
                        If f <> 1 Then
                            x = 0.3 * f
                        Else
                            x = 0.3
                        End If
                        x = Fix(x * 100 + 0.1) / 100
                        mojiretu = Format(x, Messages.ieo)
                    End If
                ElseIf SharedState.TaiShindan = 2 Then
                    x = Fix(x * 100 + 0.1) / 100
                    mojiretu = Format(x, Messages.ieo)
                End If
            ElseIf 壁倍率ToolStripMenuItem.Checked = True Then '2303
                ' Column 65 is shown for walls without openings. Walls with openings show a label
                ' chosen by column 21.
                If SavedCadData(_rowIndex, 20) = 0 Then
                    mojiretu = Format(SavedCadData(_rowIndex, 65), Messages.idb)
                Else
                    If Val(SavedCadData(_rowIndex, 21)) = 1 Then
                        mojiretu = Messages.ixd
                    End If
                    If Val(SavedCadData(_rowIndex, 21)) = 2 Then
                        mojiretu = Messages.jqx
                    End If
                End If
            ElseIf Ta壁端柱ToolStripMenuItem.Checked = True Then
                mojiretu = Format(SavedCadData(_rowIndex, 27), Messages.idb)
            End If
        End If

        ' Flipping the y axis lets the text render upright while positions are written with
        ' negated y. The second flip at the end restores the transform, because two flips cancel.
        Canvas.ScaleTransform(1, -1)
        ' Measuring with a 3000 layout width gives the extent used by every placement branch below
        ' to centre or right-align the string.
        sizz2 = Canvas.MeasureString(mojiretu, fnt, 3000, F2)

        ' Orientation 1: the text is centred on the wall's x midpoint, with its bottom edge 50
        ' units past the y2 end.
        If SavedCadData(_rowIndex, 12) = 1 Then
            x = (Val(SavedCadData(_rowIndex, 1)) + Val(SavedCadData(_rowIndex, 3))) / 2 - sizz2.Width / 2
            y = -Val(SavedCadData(_rowIndex, 4)) - 50 - sizz2.Height
            Canvas.DrawString(mojiretu, fnt, b, x, y)
        ElseIf SavedCadData(_rowIndex, 12) = 2 Then
            ' Vertical text is drawn by moving the origin to 50 units left of x2 at the wall's y
            ' midpoint and rotating by -90 there, with the string centred on that point. The
            ' rotation and translation are then undone in reverse order so later drawing is
            ' unaffected.
            If SharedState.YWallTextDisplayChk = True Then
                x = Val(SavedCadData(_rowIndex, 3)) - 50
                y = -(Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2
                Canvas.TranslateTransform(x, y)
                Canvas.RotateTransform(-90)
                Canvas.DrawString(mojiretu, fnt, b, -sizz2.Width / 2, -sizz2.Height - 50)
                Canvas.RotateTransform(90)
                Canvas.TranslateTransform(-x, -y)
            Else
                ' Horizontal text for vertical walls is right-aligned 50 units left of x2 and
                ' centred vertically on the midpoint, with a further 30-unit shift.
                x = Int(Val(SavedCadData(_rowIndex, 3)) - 50) - Round(sizz2.Width, 0)
                y = -Int((Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2) - 30 - Round(sizz2.Height / 2, 0)
                Canvas.DrawString(mojiretu, fnt, b, x, y)
            End If
        ElseIf SharedState.NanameMojiHyojiChk = True Then
            Dim sita As Double
            Dim ax1 As Double
            ' The angle is the arctangent of the slope, converted to degrees and truncated to a
            ' tenth. Angles between -45 and -90 are moved by 180, so -60 becomes 120 before the
            ' text is rotated about the wall's midpoint.
            sita = (Val(SavedCadData(_rowIndex, 4)) - Val(SavedCadData(_rowIndex, 2))) / (Val(SavedCadData(_rowIndex, 3)) - Val(SavedCadData(_rowIndex, 1)))
            sita = Atan(sita)
            ax1 = Fix(sita * 1800 / PI) / 10
            If ax1 < -45 And ax1 > -90 Then
                ax1 = 180 + ax1
            End If
            x = (Val(SavedCadData(_rowIndex, 1)) + Val(SavedCadData(_rowIndex, 3))) / 2
            y = -(Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2
            Canvas.TranslateTransform(x, y)
            Canvas.RotateTransform(-ax1)
            Canvas.DrawString(mojiretu, fnt, b, -sizz2.Width / 2, -sizz2.Height - 50)
            Canvas.RotateTransform(ax1)
            Canvas.TranslateTransform(-x, -y)
        ElseIf SavedCadData(_rowIndex, 12) = 3 Then
            ' Orientation 3 places the text just above the midpoint. It ends at the midpoint when
            ' y1 is below y2, and starts there otherwise.
            If SavedCadData(_rowIndex, 2) < SavedCadData(_rowIndex, 4) Then
                x = (Val(SavedCadData(_rowIndex, 1)) + Val(SavedCadData(_rowIndex, 3))) / 2 - sizz2.Width
                y = -(Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2 - 30 - sizz2.Height
                Canvas.DrawString(mojiretu, fnt, b, x, y)
            Else
                x = (Val(SavedCadData(_rowIndex, 1)) + Val(SavedCadData(_rowIndex, 3))) / 2
                y = -(Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2 - 30 - sizz2.Height
                Canvas.DrawString(mojiretu, fnt, b, x, y)
            End If
        ElseIf SavedCadData(_rowIndex, 12) = 4 Then
            ' Orientation 4 right-aligns the text 50 units left of the midpoint and centres it
            ' vertically, with a further 30-unit shift.
            x = (Val(SavedCadData(_rowIndex, 1)) + Val(SavedCadData(_rowIndex, 3))) / 2 - 50 - sizz2.Width
            y = -(Val(SavedCadData(_rowIndex, 2)) + Val(SavedCadData(_rowIndex, 4))) / 2 - 30 - sizz2.Height / 2
            Canvas.DrawString(mojiretu, fnt, b, x, y)
        End If
        Canvas.ScaleTransform(1, -1)
        Finally
            ' Runs on normal completion, on every early Exit Sub and on exceptions, releasing the
            ' font, brush, pen and string format created above.
            fnt.Dispose()
            b.Dispose()
            d.Dispose()
            F2.Dispose()
        End Try
    End Sub

End Class
End Namespace
