' Code-behind for the main form that prepares a loaded file, resets to a new file, and steps the
' axis-frame view back and forth. PrepareFileLoad validates the file, disables the menus and
' panels, runs the data checks, sets the window title, and then re-enables the controls.
' ResetToNewFile clears the loaded-file state and calls SharedState.FileNew, so a later
' PrepareFileLoad is refused until HAYAIMONOGATI is set again. All of this state lives in
' SharedState.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub PrepareFileLoad()

        Dim fn1 As String

        fn1 = ""

        If SharedState.FileHozonChk Then
        End If

        ' The load goes ahead only when the name is non-empty and its last four characters equal
        ' Messages.npw. HAYAIMONOGATI must also be True, and the user must answer Yes to a
        ' question whose default button is No. Strings.Right returns the whole name when it is
        ' shorter than four characters.
        If (SharedState.FileName = "") Or (Strings.Right(SharedState.FileName, 4) <> Messages.npw) Then
            MessageBox.Show(Messages.obk, Messages.obl, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf SharedState.HAYAIMONOGATI = False Then
            MessageBox.Show(Messages.obm, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            If MessageBox.Show(Messages.obn, Messages.npt, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' FileChk is set to 3 only after the user confirms, and before any of the checks below
        ' run.
        SharedState.FileChk = 3

        ' AxisDisplay 0 disables the whole menu bar and the input panels, while 4 disables only
        ' TabControl1; any other value leaves the controls unchanged. The re-enable block at cccdd
        ' mirrors these same branches.
        If SharedState.AxisDisplay = 0 Then
            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False

            ' DoEvents lets the disabled menus repaint before the panels are switched off.
            System.Windows.Forms.Application.DoEvents()

            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            StatusStrip1.Visible = False


        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = False

        End If

        ' When PTypeChk is 1, the method returns here, before the flags are reset or any data is
        ' processed.
        If SharedState.PTypeChk = 1 Then Exit Sub

        ' False is assigned to HozonCHK first and then copied into each of the six extra flags, so
        ' all seven end up False.
        SharedState.HozonCHK = False
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK
        SharedState.GaiyoSetteiCHK = False
        ' The checks run in a fixed order: range check, then wall errors, then processing of the
        ' CAD data.
        CheckCadDataRange()
        CheckWallErrors()
        ProcessCadData()
        SharedState.HozonTime = 0

        ' When DATADRIVE does not exist, a warning is shown and the title update is skipped.
        ' Control still reaches cccdd, so the controls are re-enabled.
        If System.IO.Directory.Exists(SharedState.DATADRIVE) = True Then
        Else
            MessageBox.Show(Messages.obo, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo cccdd
        End If

        ' Each SindanNaiyoChk value from 1 to 5 has its own pair of title suffixes. With
        ' FormNameChk False, the title uses EhimeSyosiki(3), or a fixed text when that entry is
        ' empty; with FormNameChk True, it uses the file name. For example, SindanNaiyoChk 2 with
        ' FormNameChk True gives nqg & FileName & nqm.
        If SharedState.SindanNaiyoChk = 1 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqh
                Else
                    Me.Text = Messages.nqi
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqj
            End If
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqk
                Else
                    Me.Text = Messages.nql
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqm
            End If
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqn
                Else
                    Me.Text = Messages.nqo
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqp
            End If
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqq
                Else
                    Me.Text = Messages.nqr
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqs
            End If
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqt
                Else
                    Me.Text = Messages.nqu
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName & Messages.nqv
            End If
        Else

            ' For any other SindanNaiyoChk value, the file-name title has no suffix, and an empty
            ' EhimeSyosiki(3) leaves just the nqg prefix.
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.knv
                Else
                    Me.Text = Messages.nqg
                End If
            Else
                Me.Text = Messages.nqg & SharedState.FileName
            End If

        End If

' This label is reached both by normal flow and by the missing-drive jump.
cccdd:

        If SharedState.AxisDisplay = 0 Then

            ファイルToolStripMenuItem.Enabled = True
            ' The history menu is re-enabled only when KOJIFOLDACount is above zero; otherwise it
            ' stays disabled from the block above.
            If SharedState.KOJIFOLDACount > 0 Then
                読込履歴ToolStripMenuItem.Enabled = True
            End If
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True

            System.Windows.Forms.Application.DoEvents()

            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            StatusStrip1.Visible = True

        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = True

        End If

        Exit Sub

    End Sub
    Private Sub ResetToNewFile()

        Dim fn1 As String

        fn1 = ""

        If SharedState.HAYAIMONOGATI Then
            ' Because Dir is given the Hidden attribute, it also finds a hidden file at
            ' KanriPCname and returns a non-empty name when the file exists.
            fn1 = Dir(SharedState.KanriPCname, FileAttribute.Hidden)
            If fn1 <> "" Then
                ' The file's attributes are set to Normal before the delete, which clears a
                ' read-only flag that File.Delete would reject.
                SetAttr(SharedState.KanriPCname, FileAttribute.Normal)
                System.IO.File.Delete(SharedState.KanriPCname)
            End If
        End If

        ' Clearing HAYAIMONOGATI means PrepareFileLoad will show the obm message and stop until
        ' the flag is set again.
        SharedState.HAYAIMONOGATI = False
        SharedState.KanriPCname = ""
        SharedState.YomikomiFileName = ""
        StatusStrip1.Visible = False
        属性編集ToolStripMenuItem.Enabled = False
        SharedState.SentakuZumiChk = False

        ' The view scale is derived from HyojunBairitu: for example, 100 gives 100 * 0.005 + 0.023
        ' = 0.523. The origin is then moved back to (0, 0).
        SharedState.scaleFactor = SharedState.HyojunBairitu * 0.005 + 0.023
        SharedState.GentenX = 0
        SharedState.GentenY = 0
        ' Every view toolbar button is unchecked, so no view stays selected after the reset.
        ToolStrip概要.Checked = False
        ToolStrip１階.Checked = False
        ToolStrip２階.Checked = False
        ToolStrip３階.Checked = False
        ToolStrip計算結果.Checked = False
        ToolStripＸ方向軸組.Checked = False
        YAxisFrameButton.Checked = False
        ToolStrip斜め軸組.Checked = False
        ' This flag is True only while SharedState.FileNew runs, so other members can tell a
        ' new-file reset apart from ordinary edits.
        _isCreatingNewFile = True

        SharedState.FileNew()
        ' The guide-line undo belongs to the plan FileNew replaces.
        _guideLineUndo = False

        _isCreatingNewFile = False

        ' The floor-height label is restored to its default text from Messages.ioz.
        Label階高1階割増2.Text = Messages.ioz

    End Sub

    ''' <summary>
    ''' Both buttons share this handler and are told apart by Tag: 0 steps to a lower-numbered frame
    ''' and 1 to a higher-numbered one. Any other Tag returns without redrawing.
    ''' </summary>
    Private Sub OnNavigateStep(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button軸組次.Click, Button軸組前.Click

        Dim cc As Integer
        Dim kk As Integer

        If sender.Tag = 0 Then

            ' In the X view, only SinData rows whose column 0 is 1 and column 7 is 2 count as
            ' frames, and column 9 holds the frame number. Because kk counts up from 1, the
            ' nearest lower frame wins: with XTori at 5 and frames 2 and 4, kk = 1 matches 4.
            If SharedState.AxisDisplay = 2 Then
                If SharedState.XTori > 1 Then
                    For kk = 1 To SharedState.XTori - 1
                        For cc = 1 To SharedState.SinCount
                            If SharedState.SinData(cc, 0) = 1 And SharedState.SinData(cc, 7) = 2 And SharedState.XTori - kk = SharedState.SinData(cc, 9) Then
                                SharedState.XTori = SharedState.SinData(cc, 9) : GoTo aa055
                            End If
                        Next
                    Next
                End If
                ' When no lower frame exists, the selection wraps to the highest matching frame
                ' number. It stays at 1 when no row matches at all.
                SharedState.XTori = 1
                For cc = 1 To SharedState.SinCount
                    If SharedState.SinData(cc, 0) = 1 And SharedState.SinData(cc, 7) = 2 AndAlso SharedState.SinData(cc, 9) > SharedState.XTori Then
                        SharedState.XTori = SharedState.SinData(cc, 9)
                    End If
                Next
aa055:

            ElseIf SharedState.AxisDisplay = 3 Then

                ' Diagonal frames are numbered without gaps, so stepping back is a plain decrement
                ' that wraps to NanameSinCount.
                If SharedState.NTori > 1 Then
                    SharedState.NTori = SharedState.NTori - 1
                Else
                    SharedState.NTori = SharedState.NanameSinCount
                End If

            Else

                ' Every AxisDisplay value other than 2 or 3 is treated as the Y view, which uses
                ' rows whose column 0 is 2 and which wraps the same way as X.
                If SharedState.YTori > 1 Then
                    For kk = 1 To SharedState.YTori - 1
                        For cc = 1 To SharedState.SinCount
                            If SharedState.SinData(cc, 0) = 2 And SharedState.SinData(cc, 7) = 2 And SharedState.YTori - kk = SharedState.SinData(cc, 9) Then
                                SharedState.YTori = SharedState.SinData(cc, 9) : GoTo aa058
                            End If
                        Next
                    Next
                End If
                SharedState.YTori = 1
                For cc = 1 To SharedState.SinCount
                    If SharedState.SinData(cc, 0) = 2 And SharedState.SinData(cc, 7) = 2 AndAlso SharedState.SinData(cc, 9) > SharedState.YTori Then
                        SharedState.YTori = SharedState.SinData(cc, 9)
                    End If
                Next
aa058:

            End If


        ElseIf sender.Tag = 1 Then

            If SharedState.AxisDisplay = 2 Then

                ' The search stops at XSinCount, the upper bound for forward steps; the nearest
                ' higher matching frame is taken.
                If SharedState.XTori < SharedState.XSinCount Then
                    For kk = 1 To SharedState.XSinCount - SharedState.XTori
                        For cc = 1 To SharedState.SinCount
                            If SharedState.SinData(cc, 0) = 1 And SharedState.SinData(cc, 7) = 2 And SharedState.XTori + kk = SharedState.SinData(cc, 9) Then
                                SharedState.XTori = SharedState.SinData(cc, 9) : GoTo aa056
                            End If
                        Next
                    Next
                End If
                ' The wrap to the lowest frame starts from 50, so only frame numbers below 50 can
                ' be chosen. When no row qualifies, XTori is left at 50.
                SharedState.XTori = 50
                For cc = 1 To SharedState.SinCount
                    If SharedState.SinData(cc, 0) = 1 And SharedState.SinData(cc, 7) = 2 AndAlso SharedState.SinData(cc, 9) < SharedState.XTori Then
                        SharedState.XTori = SharedState.SinData(cc, 9)
                    End If
                Next
aa056:

            ElseIf SharedState.AxisDisplay = 3 Then

                ' Stepping forward past NanameSinCount wraps back to the first diagonal frame.
                If SharedState.NTori < SharedState.NanameSinCount Then
                    SharedState.NTori = SharedState.NTori + 1
                Else
                    SharedState.NTori = 1
                End If

            Else

                If SharedState.YTori < SharedState.YSinCount Then
                    For kk = 1 To (SharedState.YSinCount - SharedState.YTori)
                        For cc = 1 To SharedState.SinCount
                            If SharedState.SinData(cc, 0) = 2 And SharedState.SinData(cc, 7) = 2 And SharedState.YTori + kk = SharedState.SinData(cc, 9) Then
                                SharedState.YTori = SharedState.SinData(cc, 9) : GoTo aa057
                            End If
                        Next
                    Next
                End If
                ' This forward wrap for the Y view uses the same start value of 50 as the X view.
                SharedState.YTori = 50
                For cc = 1 To SharedState.SinCount
                    If SharedState.SinData(cc, 0) = 2 And SharedState.SinData(cc, 7) = 2 AndAlso SharedState.SinData(cc, 9) < SharedState.YTori Then
                        SharedState.YTori = SharedState.SinData(cc, 9)
                    End If
                Next
aa057:

            End If

        Else
            GoTo aa0

        End If

        ' The sub board is moved back to the top-left before the redraw, and the main board's
        ' scroll position is reset afterward so the new frame is shown from its origin.
        Cursor.Current = Cursors.WaitCursor
        ShigutiSubBord.Top = 0
        ShigutiSubBord.Left = 0
        RedrawCanvas()
        Cursor.Current = Cursors.Default
        ShigutiSubBord.Select()
        Me.ShigutiMainBord.AutoScrollPosition = New Point(0, 0)
        Me.ShigutiSubBord.Location = New Point(0, 0)

aa0:

    End Sub

End Class
End Namespace
