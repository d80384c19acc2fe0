' Handles a reference-drawing form whose behaviour depends on the shared ReferenceDrawing mode
' value. On closing, it saves the form's position (and for some modes its size) into shared
' arrays, restores check marks and enabled states on maincad, and then either refocuses the main
' tab area or calls maincad.GamenSaihyoji. On resize in mode 100 it keeps the form at or above a
' minimum size. PopulateListView reads the per-index arrays at _currentIndex and fills a four-row
' table plus two labels, so _currentIndex must be set before it runs.
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index into every per-index array that PopulateListView reads; it is declared As Object, so
    ''' the array lookups are late-bound and fail at run time if it does not hold a valid index.
    ''' </summary>
    Private _currentIndex As Object

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Modes 1, 10, 11 and 30 share the SankozuGamen slots. Modes 100, 240 and 241 share row 12
        ' of KoFormSettei, and mode 230 uses row 13. Only mode 100 also stores the height (in
        ' SankozuGamen2(2)), and only 240/241 store width and height in KoFormWH; any other mode
        ' saves nothing.
        If ReferenceDrawing = 1 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Or ReferenceDrawing = 30 Then
            SankozuGamen(0) = Me.Left
            SankozuGamen(1) = Me.Top
        ElseIf ReferenceDrawing = 100 Then
            KoFormSettei(12, 0) = Me.Left
            KoFormSettei(12, 1) = Me.Top
            SankozuGamen2(2) = Me.Height
        ElseIf ReferenceDrawing = 230 Then
            KoFormSettei(13, 0) = Me.Left
            KoFormSettei(13, 1) = Me.Top
        ElseIf ReferenceDrawing = 240 Or ReferenceDrawing = 241 Then
            KoFormSettei(12, 0) = Me.Left
            KoFormSettei(12, 1) = Me.Top
            KoFormWH(12, 0) = Me.Width
            KoFormWH(12, 1) = Me.Height
        End If

        ' In mode 10, MMeasure 1, 2 or 3 leaves exactly one of the three measure menu items
        ' checked; any other value leaves all three as they were.
        If ReferenceDrawing = 1 Then
            If SetugoKekkaHyoji = 1 Then maincad.直下壁柱ToolStripMenuItem.Checked = False
        ElseIf ReferenceDrawing = 10 Then
            If MMeasure = 1 Then
                maincad.デフォルトToolStripMenuItem.Checked = True
                maincad.環境設定内容ToolStripMenuItem.Checked = False
                maincad.任意軸名ToolStripMenuItem.Checked = False
            ElseIf MMeasure = 2 Then
                maincad.デフォルトToolStripMenuItem.Checked = False
                maincad.環境設定内容ToolStripMenuItem.Checked = True
                maincad.任意軸名ToolStripMenuItem.Checked = False
            ElseIf MMeasure = 3 Then
                maincad.デフォルトToolStripMenuItem.Checked = False
                maincad.環境設定内容ToolStripMenuItem.Checked = False
                maincad.任意軸名ToolStripMenuItem.Checked = True
            End If
        End If

        ' Mode 240 re-enables AttributeEditForm as well as maincad, and mode 241 only maincad.
        ' Every other mode instead re-enables maincad's individual menus and panels below.
        If ReferenceDrawing = 240 Then
            AttributeEditForm.Enabled = True
            maincad.Enabled = True
        ElseIf ReferenceDrawing = 241 Then
            maincad.Enabled = True
        Else
            maincad.ファイルToolStripMenuItem.Enabled = True
            ' The load-history menu is enabled only when KOJIFOLDACount is positive, so it stays
            ' disabled when the count is zero.
            If KOJIFOLDACount > 0 Then
                maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.編集ToolStripMenuItem.Enabled = True
            End If
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.表示ToolStripMenuItem.Enabled = True
            End If
            ' The second display menu needs both KanaKeisanCHK = 1 and one of the editing modes 1,
            ' 10, 11 or 30.
            If KanaKeisanCHK = 1 And (ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11) Then
                maincad.表示２ToolStripMenuItem.Enabled = True

            End If
            If ReferenceDrawing = 2 Then
                maincad.印刷ToolStripMenuItem.Enabled = True
            End If
            maincad.環境設定ToolStripMenuItem.Enabled = True
            maincad.ヘルプToolStripMenuItem.Enabled = True
            ' Processes pending window messages after the menu changes and before the input panels
            ' and board are re-enabled.
            Application.DoEvents()
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.Panel入力状態.Enabled = True
            End If
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.GroupBox1.Enabled = True
            End If
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.GroupBox2.Enabled = True
            End If
            maincad.ToolStrip1.Enabled = True
            If ReferenceDrawing = 1 Or ReferenceDrawing = 30 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Then
                maincad.main_bord.Enabled = True
            End If
            ' These shared flags are reset only on this branch, so closing in mode 240 or 241
            ' leaves HorizontalFloorNo and SankoFormChk unchanged.
            HorizontalFloorNo = 0
            SankoFormChk = False
        End If

        ' The Timer2 enabled state always follows JidoHozonChk, whatever the mode.
        If JidoHozonChk = True Then
            maincad.Timer2.Enabled = True
        Else
            maincad.Timer2.Enabled = False
        End If

        ' Mode 2 refocuses Panel7 inside TabControl1 and skips GamenSaihyoji. Every other mode
        ' redraws maincad.
        If ReferenceDrawing = 2 Then
            maincad.TabControl1.Enabled = True
            maincad.Panel7.Focus()
        Else
            maincad.GamenSaihyoji()
        End If

    End Sub

    ''' <summary>
    ''' Only mode 100 clamps the size: a drag to 600 x 200 ends at 785 x 290. Setting Width or
    ''' Height here raises Resize again, but the new values already pass the checks, so the second
    ''' call changes nothing.
    ''' </summary>
    Private Sub EnforceMinimumSize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If ReferenceDrawing = 100 Then
            If Me.Width < 785 Then Me.Width = 785
            If Me.Height < 290 Then Me.Height = 290
        End If

    End Sub
    ''' <summary>
    ''' Each row is a corner formed from one X bound and one Y bound. Row 0 uses X1/Y1, row 1 X1/Y2,
    ''' row 2 X2/Y2 and row 3 X2/Y1, so the rows go round the four corners in order. Every value is
    ''' formatted with the format returned by yobi(52).
    ''' </summary>
    Private Sub PopulateListView()
        ListView1.Items.Clear()
        ListView1.Columns.Add("", 1, HorizontalAlignment.Right)
        ListView1.Columns.Add(yobi6(), 52, HorizontalAlignment.Center)
        ListView1.Columns.Add(yobi3(), 80, HorizontalAlignment.Right)
        ListView1.Columns.Add(yobi5(), 80, HorizontalAlignment.Right)
        ListView1.Columns.Add(yobi3(), 80, HorizontalAlignment.Right)
        ListView1.Columns.Add(yobi5(), 80, HorizontalAlignment.Right)
        ListView1.Items.Add("")
        ListView1.Items(0).SubItems.Add(yobi(47))
        ' The value -(MaxWidthX1 - JusinX) equals JusinX - MaxWidthX1, so it is signed: with
        ' MaxWidthX1 = 2.0 and JusinX = 5.5 the cell shows 3.5, and it turns negative when the
        ' bound lies past the Jusin value.
        ListView1.Items(0).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - JusinX(_currentIndex)), yobi(52)))
        ListView1.Items(0).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - JusinY(_currentIndex)), yobi(52)))
        ' When TaiShindan = 1 the last two columns measure against GosinXK/GosinYK. Otherwise they
        ' measure against GosinX/GosinY; the same switch repeats in every row and in the labels.
        If TaiShindan = 1 Then
            ListView1.Items(0).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - GosinXK(_currentIndex)), yobi(52)))
            ListView1.Items(0).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - GosinYK(_currentIndex)), yobi(52)))
        Else
            ListView1.Items(0).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - GosinX(_currentIndex)), yobi(52)))
            ListView1.Items(0).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - GosinY(_currentIndex)), yobi(52)))
        End If

        ListView1.Items.Add("")
        ListView1.Items(1).SubItems.Add(yobi(48))
        ListView1.Items(1).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - JusinX(_currentIndex)), yobi(52)))
        ListView1.Items(1).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - JusinY(_currentIndex)), yobi(52)))
        If TaiShindan = 1 Then
            ListView1.Items(1).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - GosinXK(_currentIndex)), yobi(52)))
            ListView1.Items(1).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - GosinYK(_currentIndex)), yobi(52)))
        Else
            ListView1.Items(1).SubItems.Add(Format(-(MaxWidthX1(_currentIndex) - GosinX(_currentIndex)), yobi(52)))
            ListView1.Items(1).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - GosinY(_currentIndex)), yobi(52)))
        End If

        ListView1.Items.Add("")
        ListView1.Items(2).SubItems.Add(yobi(49))
        ListView1.Items(2).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - JusinX(_currentIndex)), yobi(52)))
        ListView1.Items(2).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - JusinY(_currentIndex)), yobi(52)))
        If TaiShindan = 1 Then
            ListView1.Items(2).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - GosinXK(_currentIndex)), yobi(52)))
            ListView1.Items(2).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - GosinYK(_currentIndex)), yobi(52)))
        Else
            ListView1.Items(2).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - GosinX(_currentIndex)), yobi(52)))
            ListView1.Items(2).SubItems.Add(Format(-(MaxWidthY2(_currentIndex) - GosinY(_currentIndex)), yobi(52)))
        End If

        ListView1.Items.Add("")
        ListView1.Items(3).SubItems.Add(yobi(50))
        ListView1.Items(3).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - JusinX(_currentIndex)), yobi(52)))
        ListView1.Items(3).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - JusinY(_currentIndex)), yobi(52)))
        If TaiShindan = 1 Then
            ListView1.Items(3).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - GosinXK(_currentIndex)), yobi(52)))
            ListView1.Items(3).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - GosinYK(_currentIndex)), yobi(52)))
        Else
            ListView1.Items(3).SubItems.Add(Format(-(MaxWidthX2(_currentIndex) - GosinX(_currentIndex)), yobi(52)))
            ListView1.Items(3).SubItems.Add(Format(-(MaxWidthY1(_currentIndex) - GosinY(_currentIndex)), yobi(52)))
        End If

        ' The labels show the unsigned gap between the Jusin and Gosin values on each axis. For
        ' example, JusinX = 5.5 and GosinX = 4.0 give 1.5, and swapping the two still gives 1.5.
        If TaiShindan = 1 Then
            Label重剛心差Ｘ方向.Text = Format(Math.Abs(JusinX(_currentIndex) - GosinXK(_currentIndex)), yobi(52))
            Label重剛心差Ｙ方向.Text = Format(Math.Abs(JusinY(_currentIndex) - GosinYK(_currentIndex)), yobi(52))
        Else
            Label重剛心差Ｘ方向.Text = Format(Math.Abs(JusinX(_currentIndex) - GosinX(_currentIndex)), yobi(52))
            Label重剛心差Ｙ方向.Text = Format(Math.Abs(JusinY(_currentIndex) - GosinY(_currentIndex)), yobi(52))
        End If

    End Sub
End Class
End Namespace
