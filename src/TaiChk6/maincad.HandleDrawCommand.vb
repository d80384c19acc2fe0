' Handles the drawing board's view commands from one click handler shared by the toolbar items:
' opening and saving a project, redrawing, a standard zoom, stepped zoom in and out, arming a
' frame zoom, and panning by a tenth of the board. The view is held in scaleFactor (board pixels
' per drawing unit) and the origin fractions GentenX and GentenY, from which the drawing
' coordinates of the board's left and top edges are derived. Before the view changes, in-progress
' screen points such as ptStart are tied to drawing coordinates; afterwards they are projected
' back, so a half-finished operation keeps following the drawing. View commands that pass their
' range checks end in a full redraw, during which _isExporting is set and the wait cursor is
' shown.
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6

Partial Public Class maincad
    Inherits Form

#Region "表示"

    ''' <summary>
    ''' The command number is read late-bound with CallByName from the sender's property named by
    ''' Messages.ilo(), so every handled control must expose that property. A value not listed falls
    ''' to Case Else and returns with nothing changed. Before the Select, sx and sy hold ptStart
    ''' converted to drawing coordinates under the scale and origin in force on entry. The zoom
    ''' cases convert them back with the new values.
    ''' </summary>
    Private Sub HandleDrawCommand(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ToolStrip開く.Click, ToolStrip保存.Click, ToolStrip再表示.Click, ToolStrip戻る.Click, ToolStrip標準.Click, ZoomInButton1.Click, ToolStrip縮小.Click, ZoomInButton2.Click, ToolStrip上移動.Click, ToolStrip下移動.Click, ToolStrip左移動.Click, ToolStrip右移動.Click
        'ｽｹｰﾙ表調整用
        Dim sx, sy As Single
        ' ssx and ssy are the drawing coordinates of the board's left and top edges. They sit half
        ' the visible span left of and above zero, shifted by GentenX and GentenY whole spans; Int
        ' floors toward negative infinity.
        Dim ssx As Integer
        Dim ssy As Integer
        Dim ksc As Double
        ' ksc keeps the scale on entry, so a zoom step that leaves the allowed range can be undone
        ' exactly.
        ksc = scaleFactor
        sx = 0
        sy = 0
        ' Worked example: _scaledWidth 32000 and GentenX 0 give ssx = -16000. At scale 0.025, a
        ' ptStart.X of 400 pixels then maps to sx = 400 / 0.025 - 16000 = 0.
        ssx = Int(-_scaledWidth / 2 - _scaledWidth * GentenX)
        ' Y is inverted: pixel Y grows downward while drawing Y grows upward. That is why sy
        ' subtracts the pixel offset from the top edge ssy.
        ssy = Int(_boardHeight / 2 + _boardHeight * GentenY)
        'ｘ座標
        sx = ptStart.X / scaleFactor + ssx
        'ｙ座標
        sy = -ptStart.Y / scaleFactor + ssy

        ' For WorkStyle 35 the ptSakuzu points are divided by the current scale here. When
        ' drawFlag is set, the zoom cases 7, 8 and 9 multiply them by the new scale, which
        ' re-scales them to the new zoom.
        If WorkStyle = 35 Then
            ptSakuzu(0).X = ptSakuzu(0).X / scaleFactor
            ptSakuzu(0).Y = ptSakuzu(0).Y / scaleFactor
            ptSakuzu(1).X = ptSakuzu(1).X / scaleFactor
            ptSakuzu(1).Y = ptSakuzu(1).Y / scaleFactor
            ' A SutiNyurokuDataCount of 2 stops after two points and 3 after three; any other
            ' value converts all four.
            If SutiNyurokuDataCount <> 2 Then
                ptSakuzu(2).X = ptSakuzu(2).X / scaleFactor
                ptSakuzu(2).Y = ptSakuzu(2).Y / scaleFactor
                If SutiNyurokuDataCount <> 3 Then
                    ptSakuzu(3).X = ptSakuzu(3).X / scaleFactor
                    ptSakuzu(3).Y = ptSakuzu(3).Y / scaleFactor
                End If
            End If
        End If

        ' Cases that end in Exit Sub skip the redraw after the Select; the others fall through to
        ' it.
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            Case 2
                ' Opening is ignored while _clickCount is positive, and all state is left as it
                ' was.
                If _clickCount > 0 Then Exit Sub
                ' Timer2 is stopped while OpenProjectFile runs. Afterwards it is restarted only
                ' when JidoHozonChk is set.
                Timer2.Enabled = False
                ListBox7.Visible = False
                ' FileChk records which file command ran: 1 for this open and 2 for the save
                ' below.
                FileChk = 1
                OpenProjectFile()
                If JidoHozonChk = True Then
                    Timer2.Enabled = True
                Else
                    Timer2.Enabled = False
                End If
                ' _autoSaveSuspended is cleared and HozonTime restarts at zero once the load has
                ' returned.
                _autoSaveSuspended = False
                HozonTime = 0
                Exit Sub
            Case 3
                FileChk = 2
                ' Saving changes no view state and returns without a redraw.
                SaveFileAsChecked()
                Exit Sub
            Case 5
                ' Case 5 changes no view state. It only sets the wait cursor and _isExporting,
                ' then falls through to the redraw.
                Cursor.Current = Cursors.WaitCursor
                _isExporting = True  '作図中か？  
            Case 6
                ' ApplyWorkStyle handles this command entirely, and no redraw follows here.
                ApplyWorkStyle()
                Exit Sub
            Case 7
                Cursor.Current = Cursors.WaitCursor
                ' The standard zoom derives the scale from HyojunBairitu: a value of 1 gives 0.028
                ' and 4 gives 0.043. Zeroing GentenX and GentenY puts drawing zero back at the
                ' board's centre.
                scaleFactor = HyojunBairitu * 0.005 + 0.023
                GentenX = 0
                GentenY = 0
                ' The in-progress points are re-projected only while drawFlag is set; otherwise
                ' they keep their old pixel values.
                If drawFlag = True Then
                    ' The visible span in drawing units is board pixels divided by the scale,
                    ' truncated: an 800-pixel board at 0.028 spans Int(28571.4) = 28571. The edges
                    ' are then recomputed from the new span.
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height
                    _scaledWidth = Int(_scaledWidth / scaleFactor)
                    _boardHeight = Int(_boardHeight / scaleFactor)
                    ' With the origin centred, ssx = Int(-14285.5) = -14286. Drawing X 0 therefore
                    ' lands at (0 + 14286) * 0.028 ≈ 400 pixels, the middle of an 800-pixel board.
                    ssx = Int(-_scaledWidth / 2 - _scaledWidth * GentenX)
                    ssy = Int(_boardHeight / 2 + _boardHeight * GentenY)
                    ' WorkStyle 7 keeps anchors from PointXs and PointYs. With Sankaku 0, ptStart
                    ' and Sptk both sit on point 0; with Sankaku 1, Sptk stays on point 0 and
                    ' ptStart moves to point 1.
                    If WorkStyle = 7 Then
                        If Sankaku = 0 Then
                            ptStart.X = (PointXs(0) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            ' Sptk is turned into screen coordinates with PointToScreen, while
                            ' ptStart stays in main_bord client coordinates.
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                        ElseIf Sankaku = 1 Then
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                            ptStart.X = (PointXs(1) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(1)) * scaleFactor
                        End If
                    ElseIf WorkStyle = 5 Or WorkStyle = 6 Then '単サッシのとき
                        If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Then  '方形のとき
                            ' When SutiNyurokuData(16) is 0, four rows are read (slots 0 to 7);
                            ' any other value reads three rows (slots 0 to 5).
                            If SutiNyurokuData(16) = 0 Then  '連窓の場合
                                For Renmadou As Integer = 1 To 4          '窓数の４回
                                    ptSakuzu(Renmadou * 2 - 2).X = Int((Val(SavedCadData(Renmadou, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).X = Int((Val(SavedCadData(Renmadou, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou, 4)) - YStart) * scaleFactor)
                                Next Renmadou
                            Else
                                For Renmadou2 As Integer = 1 To 3          '窓数の３回
                                    ptSakuzu(Renmadou2 * 2 - 2).X = Int((Val(SavedCadData(Renmadou2, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou2, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).X = Int((Val(SavedCadData(Renmadou2, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou2, 4)) - YStart) * scaleFactor)
                                Next Renmadou2
                            End If
                        Else    '点線のとき
                            ' Other WorkSentakuSyile values read _pendingLineCount rows; a count
                            ' of zero or less reads none. Val gives 0 for a cell without a leading
                            ' number.
                            For Renmadou3 As Integer = 1 To _pendingLineCount    '全角の数０回含まないため＋１
                                ptSakuzu(Renmadou3 * 2 - 2).X = Int((Val(SavedCadData(Renmadou3, 1)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou3, 2)) - YStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).X = Int((Val(SavedCadData(Renmadou3, 3)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou3, 4)) - YStart) * scaleFactor)
                            Next Renmadou3
                        End If
                        ' ptStart is projected back from sx and sy, which were captured before the
                        ' scale changed.
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    ElseIf WorkStyle = 18 Then
                        ' WorkStyle 18 places Sptk1 and Sptk2, in screen coordinates, on the two
                        ' ends stored in CadData row _hitIndex.
                        Sptk1.X = Int((Val(CadData(_hitIndex, 1)) - ssx) * scaleFactor)
                        Sptk1.Y = Int((ssy - Val(CadData(_hitIndex, 2))) * scaleFactor)
                        Sptk1 = Me.main_bord.PointToScreen(Sptk1)
                        Sptk2.X = Int((Val(CadData(_hitIndex, 3)) - ssx) * scaleFactor)
                        Sptk2.Y = Int((ssy - Val(CadData(_hitIndex, 4))) * scaleFactor)
                        Sptk2 = Me.main_bord.PointToScreen(Sptk2)
                    ElseIf WorkStyle = 31 Then
                        ' WorkStyle 31 places Sptk on TakakuX/TakakuY entry 1 and ptStart on the
                        ' entry at TakakuCount - 1.
                        Sptk.X = (TakakuX(1) - ssx) * scaleFactor
                        Sptk.Y = (ssy - TakakuY(1)) * scaleFactor
                        Sptk = Me.main_bord.PointToScreen(Sptk)
                        ptStart.X = (TakakuX(TakakuCount - 1) - ssx) * scaleFactor
                        ptStart.Y = (ssy - TakakuY(TakakuCount - 1)) * scaleFactor
                    ElseIf WorkStyle = 35 Then
                        ' This completes the division made before the Select. A point at 400
                        ' pixels under an old scale of 0.025 became 16000 and returns at 0.028 as
                        ' 448.
                        ptSakuzu(0).X = ptSakuzu(0).X * scaleFactor
                        ptSakuzu(0).Y = ptSakuzu(0).Y * scaleFactor
                        ptSakuzu(1).X = ptSakuzu(1).X * scaleFactor
                        ptSakuzu(1).Y = ptSakuzu(1).Y * scaleFactor
                        If SutiNyurokuDataCount <> 2 Then
                            ptSakuzu(2).X = ptSakuzu(2).X * scaleFactor
                            ptSakuzu(2).Y = ptSakuzu(2).Y * scaleFactor
                            If SutiNyurokuDataCount <> 3 Then
                                ptSakuzu(3).X = ptSakuzu(3).X * scaleFactor
                                ptSakuzu(3).Y = ptSakuzu(3).Y * scaleFactor
                            End If
                        End If

                    Else
                        ' Any other WorkStyle re-projects only ptStart.
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    End If
                End If
                ' ZoomInButton2 is enabled after the standard zoom.
                ZoomInButton2.Enabled = True
                _isExporting = True     '作図中か？
            Case 8
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Each click steps the zoom by 0.005, and IdoKakuninCHK reverses this
                    ' command's direction; case 9 is its mirror. A step that leaves the 0.01 to
                    ' 0.08 range restores ksc and returns before any redraw. For example, a step
                    ' up from 0.08 would give 0.085 and is refused.
                    scaleFactor = scaleFactor + 0.005F
                    If scaleFactor > 0.08 Then
                        scaleFactor = ksc
                        Exit Sub
                    End If
                Else
                    scaleFactor = scaleFactor - 0.005F
                    If scaleFactor < 0.01 Then
                        scaleFactor = ksc
                        Exit Sub
                    End If
                End If
                ' This is the same re-projection as the standard zoom, but it keeps the current
                ' GentenX and GentenY.
                If drawFlag = True Then
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height
                    _scaledWidth = Int(_scaledWidth / scaleFactor)
                    _boardHeight = Int(_boardHeight / scaleFactor)
                    ' With a non-zero origin the edges shift too. GentenX 0.1 and a span of 32000
                    ' give ssx = Int(-16000 - 3200) = -19200.
                    ssx = Int(-_scaledWidth / 2 - _scaledWidth * GentenX)
                    ssy = Int(_boardHeight / 2 + _boardHeight * GentenY)
                    If WorkStyle = 7 Then
                        If Sankaku = 0 Then
                            ptStart.X = (PointXs(0) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                        ElseIf Sankaku = 1 Then
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                            ptStart.X = (PointXs(1) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(1)) * scaleFactor
                        End If
                    ElseIf WorkStyle = 5 Or WorkStyle = 6 Then '単サッシのとき
                        If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Then  '方形のとき
                            If SutiNyurokuData(16) = 0 Then  '連窓の場合
                                For Renmadou As Integer = 1 To 4          '窓数の４回
                                    ptSakuzu(Renmadou * 2 - 2).X = Int((Val(SavedCadData(Renmadou, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).X = Int((Val(SavedCadData(Renmadou, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou, 4)) - YStart) * scaleFactor)
                                Next Renmadou
                            Else
                                For Renmadou2 As Integer = 1 To 3          '窓数の３回
                                    ptSakuzu(Renmadou2 * 2 - 2).X = Int((Val(SavedCadData(Renmadou2, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou2, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).X = Int((Val(SavedCadData(Renmadou2, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou2, 4)) - YStart) * scaleFactor)
                                Next Renmadou2
                            End If
                        Else    '点線のとき
                            For Renmadou3 As Integer = 1 To _pendingLineCount    '全角の数０回含まないため＋１
                                ptSakuzu(Renmadou3 * 2 - 2).X = Int((Val(SavedCadData(Renmadou3, 1)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou3, 2)) - YStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).X = Int((Val(SavedCadData(Renmadou3, 3)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou3, 4)) - YStart) * scaleFactor)
                            Next Renmadou3
                        End If
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    ElseIf WorkStyle = 18 Then
                        Sptk1.X = Int((Val(CadData(_hitIndex, 1)) - ssx) * scaleFactor)
                        Sptk1.Y = Int((ssy - Val(CadData(_hitIndex, 2))) * scaleFactor)
                        Sptk1 = Me.main_bord.PointToScreen(Sptk1)
                        Sptk2.X = Int((Val(CadData(_hitIndex, 3)) - ssx) * scaleFactor)
                        Sptk2.Y = Int((ssy - Val(CadData(_hitIndex, 4))) * scaleFactor)
                        Sptk2 = Me.main_bord.PointToScreen(Sptk2)
                    ElseIf WorkStyle = 31 Then
                        Sptk.X = (TakakuX(1) - ssx) * scaleFactor
                        Sptk.Y = (ssy - TakakuY(1)) * scaleFactor
                        Sptk = Me.main_bord.PointToScreen(Sptk)
                        ptStart.X = (TakakuX(TakakuCount - 1) - ssx) * scaleFactor
                        ptStart.Y = (ssy - TakakuY(TakakuCount - 1)) * scaleFactor
                    ElseIf WorkStyle = 35 Then
                        ptSakuzu(0).X = ptSakuzu(0).X * scaleFactor
                        ptSakuzu(0).Y = ptSakuzu(0).Y * scaleFactor
                        ptSakuzu(1).X = ptSakuzu(1).X * scaleFactor
                        ptSakuzu(1).Y = ptSakuzu(1).Y * scaleFactor
                        If SutiNyurokuDataCount <> 2 Then
                            ptSakuzu(2).X = ptSakuzu(2).X * scaleFactor
                            ptSakuzu(2).Y = ptSakuzu(2).Y * scaleFactor
                            If SutiNyurokuDataCount <> 3 Then
                                ptSakuzu(3).X = ptSakuzu(3).X * scaleFactor
                                ptSakuzu(3).Y = ptSakuzu(3).Y * scaleFactor
                            End If
                        End If
                    Else
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    End If
                End If
                _isExporting = True     '作図中か？
            Case 9
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Case 9 mirrors case 8, with IdoKakuninCHK again swapping the direction.
                    scaleFactor = scaleFactor - 0.005F
                    If scaleFactor < 0.01 Then
                        scaleFactor = ksc
                        Exit Sub
                    End If
                Else
                    scaleFactor = scaleFactor + 0.005F
                    If scaleFactor > 0.08 Then
                        scaleFactor = ksc
                        Exit Sub
                    End If
                End If
                ' The re-projection below repeats case 8 line for line; a change to one copy has
                ' to be made to all three zoom cases.
                If drawFlag = True Then
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height
                    _scaledWidth = Int(_scaledWidth / scaleFactor)
                    _boardHeight = Int(_boardHeight / scaleFactor)
                    ssx = Int(-_scaledWidth / 2 - _scaledWidth * GentenX)
                    ssy = Int(_boardHeight / 2 + _boardHeight * GentenY)
                    If WorkStyle = 7 Then
                        If Sankaku = 0 Then
                            ptStart.X = (PointXs(0) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                        ElseIf Sankaku = 1 Then
                            Sptk.X = (PointXs(0) - ssx) * scaleFactor
                            Sptk.Y = (ssy - PointYs(0)) * scaleFactor
                            Sptk = Me.main_bord.PointToScreen(Sptk)
                            ptStart.X = (PointXs(1) - ssx) * scaleFactor
                            ptStart.Y = (ssy - PointYs(1)) * scaleFactor
                        End If
                    ElseIf WorkStyle = 5 Or WorkStyle = 6 Then '単サッシのとき
                        If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Then  '方形のとき
                            If SutiNyurokuData(16) = 0 Then  '連窓の場合
                                For Renmadou As Integer = 1 To 4          '窓数の４回
                                    ptSakuzu(Renmadou * 2 - 2).X = Int((Val(SavedCadData(Renmadou, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).X = Int((Val(SavedCadData(Renmadou, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou, 4)) - YStart) * scaleFactor)
                                Next Renmadou
                            Else
                                For Renmadou2 As Integer = 1 To 3          '窓数の３回
                                    ptSakuzu(Renmadou2 * 2 - 2).X = Int((Val(SavedCadData(Renmadou2, 1)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou2, 2)) - YStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).X = Int((Val(SavedCadData(Renmadou2, 3)) - XStart) * scaleFactor)
                                    ptSakuzu(Renmadou2 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou2, 4)) - YStart) * scaleFactor)
                                Next Renmadou2
                            End If
                        Else    '点線のとき
                            For Renmadou3 As Integer = 1 To _pendingLineCount    '全角の数０回含まないため＋１
                                ptSakuzu(Renmadou3 * 2 - 2).X = Int((Val(SavedCadData(Renmadou3, 1)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 2).Y = -Int((Val(SavedCadData(Renmadou3, 2)) - YStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).X = Int((Val(SavedCadData(Renmadou3, 3)) - XStart) * scaleFactor)
                                ptSakuzu(Renmadou3 * 2 - 1).Y = -Int((Val(SavedCadData(Renmadou3, 4)) - YStart) * scaleFactor)
                            Next Renmadou3
                        End If
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    ElseIf WorkStyle = 18 Then
                        Sptk1.X = Int((Val(CadData(_hitIndex, 1)) - ssx) * scaleFactor)
                        Sptk1.Y = Int((ssy - Val(CadData(_hitIndex, 2))) * scaleFactor)
                        Sptk1 = Me.main_bord.PointToScreen(Sptk1)
                        Sptk2.X = Int((Val(CadData(_hitIndex, 3)) - ssx) * scaleFactor)
                        Sptk2.Y = Int((ssy - Val(CadData(_hitIndex, 4))) * scaleFactor)
                        Sptk2 = Me.main_bord.PointToScreen(Sptk2)
                    ElseIf WorkStyle = 31 Then
                        Sptk.X = (TakakuX(1) - ssx) * scaleFactor
                        Sptk.Y = (ssy - TakakuY(1)) * scaleFactor
                        Sptk = Me.main_bord.PointToScreen(Sptk)
                        ptStart.X = (TakakuX(TakakuCount - 1) - ssx) * scaleFactor
                        ptStart.Y = (ssy - TakakuY(TakakuCount - 1)) * scaleFactor
                    ElseIf WorkStyle = 35 Then
                        ptSakuzu(0).X = ptSakuzu(0).X * scaleFactor
                        ptSakuzu(0).Y = ptSakuzu(0).Y * scaleFactor
                        ptSakuzu(1).X = ptSakuzu(1).X * scaleFactor
                        ptSakuzu(1).Y = ptSakuzu(1).Y * scaleFactor
                        If SutiNyurokuDataCount <> 2 Then
                            ptSakuzu(2).X = ptSakuzu(2).X * scaleFactor
                            ptSakuzu(2).Y = ptSakuzu(2).Y * scaleFactor
                            If SutiNyurokuDataCount <> 3 Then
                                ptSakuzu(3).X = ptSakuzu(3).X * scaleFactor
                                ptSakuzu(3).Y = ptSakuzu(3).Y * scaleFactor
                            End If
                        End If
                    Else
                        ptStart.X = (sx - ssx) * scaleFactor
                        ptStart.Y = (ssy - sy) * scaleFactor
                    End If
                End If
                _isExporting = True     '作図中か？

            ' Case 10 locks the side panels and the toolbar and checks ZoomInButton2; the frame then
            ' dragged on main_bord is zoomed to and the controls given back (ZoomToFrame).
            Case 10
                ZoomInButton2.Checked = True
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                List室名一覧.Enabled = False
                ToolStrip1.Enabled = False
                Exit Sub

            Case 11
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Panning moves the origin by a tenth of the visible span. The step is
                    ' reverted, and nothing is redrawn, if the top edge would pass 60000. For
                    ' example, a 600-pixel board at 0.02 spans 30000, so GentenY 0.1 puts the top
                    ' edge at Int(15000 + 3000) = 18000.
                    GentenY = GentenY + 0.1
                    _boardHeight = Int(Me.main_bord.Height / scaleFactor)
                    If Int(_boardHeight / 2 + _boardHeight * GentenY) > 60000 Then
                        GentenY = GentenY - 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ' The screen points shift by the same tenth in pixels, so they stay on
                        ' their drawing positions: a 600-pixel board moves them 60. All four move
                        ' whatever the current WorkStyle is, while ptSakuzu is not shifted.
                        ptStart.Y = ptStart.Y + (Me.main_bord.Height * 0.1)
                        Sptk.Y = Sptk.Y + (Me.main_bord.Height * 0.1)
                        Sptk1.Y = Sptk1.Y + (Me.main_bord.Height * 0.1)
                        Sptk2.Y = Sptk2.Y + (Me.main_bord.Height * 0.1)
                    End If
                Else
                    GentenY = GentenY - 0.1
                    _boardHeight = Int(Me.main_bord.Height / scaleFactor)
                    ' Lowering GentenY checks the bottom edge instead, Int(-span/2 +
                    ' span*GentenY), against -60000.
                    If Int(-_boardHeight / 2 + _boardHeight * GentenY) < -60000 Then
                        GentenY = GentenY + 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.Y = ptStart.Y - (Me.main_bord.Height * 0.1)
                        Sptk.Y = Sptk.Y - (Me.main_bord.Height * 0.1)
                        Sptk1.Y = Sptk1.Y - (Me.main_bord.Height * 0.1)
                        Sptk2.Y = Sptk2.Y - (Me.main_bord.Height * 0.1)
                    End If
                End If
                _isExporting = True     '作図中か？

            Case 12
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Case 12 mirrors case 11, with IdoKakuninCHK swapping which of the two
                    ' directions each command takes.
                    GentenY = GentenY - 0.1
                    _boardHeight = Int(Me.main_bord.Height / scaleFactor)
                    If Int(-_boardHeight / 2 + _boardHeight * GentenY) < -60000 Then
                        GentenY = GentenY + 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.Y = ptStart.Y - (Me.main_bord.Height * 0.1)
                        Sptk.Y = Sptk.Y - (Me.main_bord.Height * 0.1)
                        Sptk1.Y = Sptk1.Y - (Me.main_bord.Height * 0.1)
                        Sptk2.Y = Sptk2.Y - (Me.main_bord.Height * 0.1)
                    End If
                Else
                    GentenY = GentenY + 0.1
                    _boardHeight = Int(Me.main_bord.Height / scaleFactor)
                    If Int(_boardHeight / 2 + _boardHeight * GentenY) > 60000 Then
                        GentenY = GentenY - 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.Y = ptStart.Y + (Me.main_bord.Height * 0.1)
                        Sptk.Y = Sptk.Y + (Me.main_bord.Height * 0.1)
                        Sptk1.Y = Sptk1.Y + (Me.main_bord.Height * 0.1)
                        Sptk2.Y = Sptk2.Y + (Me.main_bord.Height * 0.1)
                    End If
                End If
                _isExporting = True     '作図中か？

            Case 13
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Raising GentenX lowers the left edge ssx by a tenth of the span, so the
                    ' screen points move right by a tenth of the board width. The left edge is
                    ' bounded at -60000, and the right edge, Int(span/2 - span*GentenX), at 60000.
                    GentenX = GentenX + 0.1
                    _scaledWidth = Int(Me.main_bord.Width / scaleFactor)
                    If Int(-_scaledWidth / 2 - _scaledWidth * GentenX) < -60000 Then
                        GentenX = GentenX - 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.X = ptStart.X + (Me.main_bord.Width * 0.1)
                        Sptk.X = Sptk.X + (Me.main_bord.Width * 0.1)
                        Sptk1.X = Sptk1.X + (Me.main_bord.Width * 0.1)
                        Sptk2.X = Sptk2.X + (Me.main_bord.Width * 0.1)
                    End If
                Else
                    GentenX = GentenX - 0.1
                    _scaledWidth = Int(Me.main_bord.Width / scaleFactor)
                    ' Lowering GentenX moves the right edge up; 800 pixels at 0.02 span 40000, so
                    ' GentenX -1.3 would give 20000 + 52000 = 72000 and is reverted.
                    If Int(_scaledWidth / 2 - _scaledWidth * GentenX) > 60000 Then
                        GentenX = GentenX + 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.X = ptStart.X - (Me.main_bord.Width * 0.1)
                        Sptk.X = Sptk.X - (Me.main_bord.Width * 0.1)
                        Sptk1.X = Sptk1.X - (Me.main_bord.Width * 0.1)
                        Sptk2.X = Sptk2.X - (Me.main_bord.Width * 0.1)
                    End If
                End If
                _isExporting = True     '作図中か？

            Case 14
                Cursor.Current = Cursors.WaitCursor
                If IdoKakuninCHK = True Then
                    ' Case 14 mirrors case 13.
                    GentenX = GentenX - 0.1
                    _scaledWidth = Int(Me.main_bord.Width / scaleFactor)
                    If Int(_scaledWidth / 2 - _scaledWidth * GentenX) > 60000 Then
                        GentenX = GentenX + 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.X = ptStart.X - (Me.main_bord.Width * 0.1)
                        Sptk.X = Sptk.X - (Me.main_bord.Width * 0.1)
                        Sptk1.X = Sptk1.X - (Me.main_bord.Width * 0.1)
                        Sptk2.X = Sptk2.X - (Me.main_bord.Width * 0.1)
                    End If
                Else
                    GentenX = GentenX + 0.1
                    _scaledWidth = Int(Me.main_bord.Width / scaleFactor)
                    If Int(-_scaledWidth / 2 - _scaledWidth * GentenX) < -60000 Then
                        GentenX = GentenX - 0.1
                        Exit Sub
                    End If
                    If drawFlag = True Then
                        ptStart.X = ptStart.X + (Me.main_bord.Width * 0.1)
                        Sptk.X = Sptk.X + (Me.main_bord.Width * 0.1)
                        Sptk1.X = Sptk1.X + (Me.main_bord.Width * 0.1)
                        Sptk2.X = Sptk2.X + (Me.main_bord.Width * 0.1)
                    End If
                End If
                _isExporting = True     '作図中か？
            Case Else
                ' An unlisted command number returns before the redraw and leaves the view as it
                ' was.
                Exit Sub
        End Select

        ' ptEnd is parked at a large negative position, off the board, before the redraw.
        ptEnd.X = -500000
        ptEnd.Y = -500000
        ' With AxisDisplay 0, GamenSaihyoji redraws the board, and the active operation's overlay
        ' is drawn on top of it: DrawTakakuLines for WorkStyle 31, or DrawSelectionLine for
        ' WorkStyle 7 with Sankaku 1.
        If AxisDisplay = 0 Then
            GamenSaihyoji()
            If WorkStyle = 31 Then
                DrawTakakuLines()
            ElseIf WorkStyle = 7 Then
                If Sankaku = 1 Then DrawSelectionLine()
            End If
        Else
            ' Any non-zero AxisDisplay runs RunPrimaryCheck instead of the plain redraw and
            ' overlays.
            RunPrimaryCheck()
        End If

        ' Commands that left through Exit Sub above do not reach these two lines.
        _isExporting = False '作図中か？
        Cursor.Current = Cursors.Default
    End Sub


#End Region

End Class
End Namespace
