' Two routines of the attribute editor form share module-level state with the main CAD window. The
' closing handler re-enables the main window's menus, panels and toolbars, remaps line types and
' sets status text by the current work mode, stores the form's position for that mode, resets
' selection counters and redraws. UpdateRotatedCorners builds the four corners of the computed
' bounding rectangle. It then rotates them by the typed angle and writes the angle, lengths and
' rotated corners into the shared input arrays.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Hensyuu As String = ""
        ' VB `And` evaluates both sides; this block runs only outside stair view when _flagOne is
        ' True.
        If WorkStyle <> TypeWorkStyle.StairView And _flagOne = True Then
            My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
            ' The history menu is enabled only when at least one entry exists, so an empty history
            ' stays disabled.
            If KOJIFOLDACount > 0 Then
                My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If
            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
            My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
            ' DoEvents lets pending window messages run between re-enabling the menus and the
            ' panels.
            System.Windows.Forms.Application.DoEvents()
            My.Forms.maincad.Panel入力状態.Enabled = True
            My.Forms.maincad.GroupBox1.Enabled = True
            My.Forms.maincad.GroupBox2.Enabled = True
            My.Forms.maincad.ToolStrip1.Enabled = True
            My.Forms.maincad.TabControl1.Enabled = True
            My.Forms.maincad.Timer1.Enabled = False
            SentakuZumiChk = False
        End If
        ' When ZokuseiHensyuChk is 1, only the board and grid panel are re-enabled, and the
        ' mode-specific remapping and status text below are skipped.
        If ZokuseiHensyuChk = 1 Then
            My.Forms.maincad.main_bord.Enabled = True
            System.Windows.Forms.Application.DoEvents()
            My.Forms.maincad.Panelグリッド分割.Enabled = True
        ElseIf WorkStyle <> TypeWorkStyle.StairView Then
            ' Mode dispatch: 1 maps types, 11 maps floor types, 4 resets special lines, 2 under
            ' WorkStyle 6 may prompt, and any other value reclassifies lines before mapping types.
            If WorkSentakuSyile = 1 Then
                MapCadTypes()
            ElseIf WorkSentakuSyile = 11 Then
                MapYukaGoseiTypes()
            ElseIf WorkSentakuSyile = 4 Then '多角耐震診断
                ResetSpecialLines()
            ElseIf WorkSentakuSyile = 2 And WorkStyle = 6 Then
                If ToriSinHen = komonji() Then
                    ' Only an answer of No changes the menu checks to the environment-settings
                    ' item; Yes leaves them as they were.
                    If System.Windows.Forms.MessageBox.Show(kome21(), kome16(), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        My.Forms.maincad.環境設定内容ToolStripMenuItem.Checked = True
                        My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = False
                        My.Forms.maincad.デフォルトToolStripMenuItem.Checked = False
                    End If
                End If
                My.Forms.maincad.Group原点.Enabled = True
                My.Forms.maincad.XDirection.Checked = True
            Else
                ReclassifyCadLines()
                MapCadTypes()
            End If
            ' Modes 0 and 6 share one message. Mode 4 sets text only for TaiShindanKOHO 1 or 2.
            ' Modes such as 2 or 12 leave the label unchanged.
            If WorkStyle = 6 Then
                If WorkSentakuSyile = 1 Then
                    If KanaKeisanCHK = 1 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome28()
                    Else
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome29()
                    End If
                ElseIf WorkSentakuSyile = 0 Then
                    My.Forms.maincad.ToolStripStatusLabel1.Text = kome30()
                ElseIf WorkSentakuSyile = 6 Then
                    My.Forms.maincad.ToolStripStatusLabel1.Text = kome30()
                ElseIf WorkSentakuSyile = 3 Then
                    My.Forms.maincad.ToolStripStatusLabel1.Text = kome31()
                ElseIf WorkSentakuSyile = 4 Then
                    If TaiShindanKOHO = 1 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome32()
                    ElseIf TaiShindanKOHO = 2 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome33()
                    End If
                ElseIf WorkSentakuSyile = 11 Then
                    My.Forms.maincad.ToolStripStatusLabel1.Text = kome34()
                End If
            End If
        Else
            ' Stair-view path: with _flagOne set, it selects the selection radio button, clears
            ' drawFlag, then repeats the status-text and re-enable steps.
            If _flagOne = True Then
                My.Forms.maincad.RadioButton選択.Checked = True
                drawFlag = False
                If WorkStyle = 6 Then
                    If WorkSentakuSyile = 1 Then
                        If KanaKeisanCHK = 1 Then
                            My.Forms.maincad.ToolStripStatusLabel1.Text = kome28()
                        Else
                            My.Forms.maincad.ToolStripStatusLabel1.Text = kome29()
                        End If
                    ElseIf WorkSentakuSyile = 0 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome30()
                    ElseIf WorkSentakuSyile = 6 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome30()
                    ElseIf WorkSentakuSyile = 3 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome31()
                    ElseIf WorkSentakuSyile = 4 Then
                        If TaiShindanKOHO = 1 Then
                            My.Forms.maincad.ToolStripStatusLabel1.Text = kome32()
                        ElseIf TaiShindanKOHO = 2 Then
                            My.Forms.maincad.ToolStripStatusLabel1.Text = kome33()
                        End If
                    ElseIf WorkSentakuSyile = 11 Then
                        My.Forms.maincad.ToolStripStatusLabel1.Text = kome34()
                    End If
                End If
                My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
                If KOJIFOLDACount > 0 Then
                    My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
                End If
                My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
                My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
                My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
                My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
                My.Forms.maincad.GroupBox1.Enabled = True
                My.Forms.maincad.GroupBox2.Enabled = True
                My.Forms.maincad.ToolStrip1.Enabled = True
                My.Forms.maincad.TabControl1.Enabled = True
                My.Forms.maincad.Timer1.Enabled = False
                SentakuZumiChk = False
            End If
        End If
        ' Each mode saves Left/Top to its own KoFormSettei row (1→1, 0→0, 2→5, 3→2, 4→3, 6→4,
        ' 11→6, 12→17). For example, mode 2 closing at Left 300 sets KoFormSettei(5,0)=300. Other
        ' modes save nothing.
        If WorkSentakuSyile = 1 Then
            KoFormSettei(1, 0) = Me.Left
            KoFormSettei(1, 1) = Me.Top
        ElseIf WorkSentakuSyile = 0 Then
            KoFormSettei(0, 0) = Me.Left
            KoFormSettei(0, 1) = Me.Top
        ElseIf WorkSentakuSyile = 2 Then
            KoFormSettei(5, 0) = Me.Left
            KoFormSettei(5, 1) = Me.Top
        ElseIf WorkSentakuSyile = 3 Then
            KoFormSettei(2, 0) = Me.Left
            KoFormSettei(2, 1) = Me.Top
        ElseIf WorkSentakuSyile = 4 Then
            KoFormSettei(3, 0) = Me.Left
            KoFormSettei(3, 1) = Me.Top
        ElseIf WorkSentakuSyile = 6 Then
            KoFormSettei(4, 0) = Me.Left
            KoFormSettei(4, 1) = Me.Top
        ElseIf WorkSentakuSyile = 11 Then
            KoFormSettei(6, 0) = Me.Left
            KoFormSettei(6, 1) = Me.Top
        ElseIf WorkSentakuSyile = 12 Then   '上階荷重
            KoFormSettei(17, 0) = Me.Left
            KoFormSettei(17, 1) = Me.Top
        End If
        ' The companion attribute form is closed only when its open flag is set.
        If ZokuseiHensyu1FormChk = True Then
            My.Forms.zokuseihensyu1.Close()
        End If

        ' Selection and work-line counters return to zero, so the next use starts with no
        ' selection.
        FloorAttribute = 0
        WWorkLine = 0
        SinWorkLine = 0
        SentakuKaku4Count = 0
        SentakuKaku3Count = 0
        ZokuseiHensyuFormChk = False
        ' MoveCopyChk is cleared only for WorkStyle 112.
        If WorkStyle = 112 Then
            MoveCopyChk = False
        End If

        ' Timer2 follows the auto-save flag, in both directions.
        If JidoHozonChk = True Then
            My.Forms.maincad.Timer2.Enabled = True
        Else
            My.Forms.maincad.Timer2.Enabled = False
        End If

        ' The main screen is redrawn last, after all shared state has been updated.
        My.Forms.maincad.GamenSaihyoji()
    End Sub

    'ラジオボタン　多角形支点回転処理
    Private Sub UpdateRotatedCorners()

        Dim Exp As Object
        Dim Ix As Integer
        Dim Exp1, Exp2 As Object
        ' DEG converts degrees to radians; 90 degrees gives about 1.5708.
        Dim PI As Object = 3.14159265
        Dim DEG As Object = PI / 180

        ' ComputeBounds must fill _bounds first; indices 0 and 1 are used as x values and 2 and 3
        ' as y values.
        ComputeBounds()

        ' Row 1 holds the unrotated corners as x,y pairs in slots 0–7, walking around the
        ' rectangle.
        _gridCells(1, 0) = _bounds(0)
        _gridCells(1, 1) = _bounds(3)

        _gridCells(1, 2) = _bounds(1)
        _gridCells(1, 3) = _bounds(3)

        _gridCells(1, 4) = _bounds(1)
        _gridCells(1, 5) = _bounds(2)

        _gridCells(1, 6) = _bounds(0)
        _gridCells(1, 7) = _bounds(2)


        ' An empty box means no rotation, and the box is refilled with the П() text.
        If Text回転角度.Text = "" Then
            HooiKaiten = 0
            Text回転角度.Text = П()
        Else

            ' Only angles strictly between -90 and 90 are kept; 90 or 120 become 0. Val turns
            ' non-numeric text into 0, and the box is rewritten with the accepted value.
            If Val(Text回転角度.Text) > -90 And Val(Text回転角度.Text) < 90 Then
                HooiKaiten = Val(Text回転角度.Text)
            Else
                HooiKaiten = 0
            End If

            Text回転角度.Text = HooiKaiten
        End If

        Exp = HooiKaiten * DEG

        Exp1 = Math.Cos(Exp)
        Exp2 = Math.Sin(Exp)

        ' Each corner is rotated about the origin (0,0), not the rectangle's centre: x' = x·cos −
        ' y·sin, y' = x·sin + y·cos. For example, 30 degrees takes (10,0) to about (8.66, 5.0).
        ' Results go to row 0.
        For Ix = 0 To 3

            _gridCells(0, Ix * 2) = _gridCells(1, Ix * 2) * Exp1 - _gridCells(1, Ix * 2 + 1) * Exp2
            _gridCells(0, Ix * 2 + 1) = _gridCells(1, Ix * 2) * Exp2 + _gridCells(1, Ix * 2 + 1) * Exp1

        Next

        ' Slot 17 stores the accepted angle, and slots 18 and 19 store the X and Y lengths parsed
        ' from their text boxes.
        SutiNyurokuData(17) = HooiKaiten
        SutiNyurokuData(18) = Val(TextXDirectionLength.Text)
        SutiNyurokuData(19) = Val(TextYDirectionLength.Text)

        ' Each SutiNyurokuZahyo row receives one rotated corner, in the same order the corners
        ' were built.
        SutiNyurokuZahyo(0, 0) = _gridCells(0, 0)
        SutiNyurokuZahyo(0, 1) = _gridCells(0, 1)
        SutiNyurokuZahyo(1, 0) = _gridCells(0, 2)
        SutiNyurokuZahyo(1, 1) = _gridCells(0, 3)
        SutiNyurokuZahyo(2, 0) = _gridCells(0, 4)
        SutiNyurokuZahyo(2, 1) = _gridCells(0, 5)
        SutiNyurokuZahyo(3, 0) = _gridCells(0, 6)
        SutiNyurokuZahyo(3, 1) = _gridCells(0, 7)

    End Sub

End Class
End Namespace
