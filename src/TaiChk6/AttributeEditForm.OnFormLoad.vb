Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load handler for the attribute dialog. Common setup runs first, then WorkSentakuSyile picks
    ''' one layout. Each layout sets the window position from a per-mode slot in KoFormSettei, sizes
    ''' the form and moves and shows the groups it needs. It then preselects radios from the
    ''' selected CadData row (WWorkLine) or, in the paths that clear WWCoord, from SutiNyurokuData.
    ''' Mode 2 matches only when WorkStyle is also 6. Any other WorkSentakuSyile value, or mode 2
    ''' with another WorkStyle, gets only the common setup.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks in shared state that the attribute dialog is open. The same flag is set True again
        ' after the group defaults, and nothing in this method sets it back to False.
        SharedState.ZokuseiHensyuFormChk = True
        ' Stops the main window's Timer2. Nothing in this method turns it back on.
        My.Forms.maincad.Timer2.Enabled = False
        ' Keeps the dialog above other windows, including the main CAD window.
        Me.TopMost = True
        ' Errors in the first three statements still propagate. From here on, any runtime error
        ' skips to the next statement, such as a CadData index out of range or a failed read of
        ' the room-name file. A failed lookup therefore leaves the affected control at its
        ' designer state instead of stopping the load.
        On Error Resume Next
        ' Set to True on every load, before any mode is chosen. Nothing in this method reads it or
        ' clears it.
        _flagOne = True
        ' Panel1, Group床属性 and Group通芯名 start hidden. Panel1 returns only in the WorkStyle 35 path
        ' of mode 1, Group床属性 only in mode 0, and Group通芯名 only in mode 2.
        Panel1.Visible = False
        Group床属性.Visible = False
        Group通芯名.Visible = False
        Dim index As Integer
        ' Clears both rows of _gridCells, columns 0..7.
        For index = 0 To 7
            _gridCells(0, index) = 0
            _gridCells(1, index) = 0
        Next
        ' The angle and free-axis boxes start empty. Only the WorkStyle 35 paths of modes 0, 1 and
        ' 6 refill Text回転角度, from HooiKaiten.
        Me.Text回転角度.Text = ""
        Me.Text任意軸名.Text = ""
        ' Text斜め軸増減 is given Messages.idb here and again with the other numeric boxes below.
        ' Either assignment alone leaves the same text.
        Me.Text斜め軸増減.Text = Messages.idb
        ' The source axis label starts blank, and no branch in this method fills it.
        Me.Label通り芯元.Text = ""

        ' Captured before any branch below rewrites SharedState.Kijunten, so the X/Y direction
        ' preselection further down sees the value the dialog was opened with.
        _itemTen = SharedState.Kijunten

        ' Rotation is checked only when SutiNyurokuData(20) is exactly 1.
        If SharedState.SutiNyurokuData(20) = 1 Then
            Me.Check回転.Checked = True
        Else
            Me.Check回転.Checked = False
        End If

        ' The two labels and the angle box follow the check box set just above. A stored 1 in
        ' SutiNyurokuData(20) leaves the angle editable, and any other value greys all three out.
        If Me.Check回転.Checked = False Then
            Me.Label12.Enabled = False
            Me.Label13.Enabled = False
            Me.Text回転角度.Enabled = False
        Else
            Me.Label12.Enabled = True
            Me.Label13.Enabled = True
            Me.Text回転角度.Enabled = True

        End If

        ' These entry values and the four SutiNyurokuZahyo points are cleared on every open,
        ' whatever the mode.
        SharedState.SutiNyurokuData(17) = 0
        SharedState.SutiNyurokuData(18) = 0
        SharedState.SutiNyurokuData(19) = 0

        ' Each of the four points has column 0 and column 1. All eight cells start at zero, so no
        ' point carries over from an earlier open of the dialog.
        SharedState.SutiNyurokuZahyo(0, 0) = 0
        SharedState.SutiNyurokuZahyo(0, 1) = 0
        SharedState.SutiNyurokuZahyo(1, 0) = 0
        SharedState.SutiNyurokuZahyo(1, 1) = 0
        SharedState.SutiNyurokuZahyo(2, 0) = 0
        SharedState.SutiNyurokuZahyo(2, 1) = 0
        SharedState.SutiNyurokuZahyo(3, 0) = 0
        SharedState.SutiNyurokuZahyo(3, 1) = 0


        ' Default spots for the four shared groups; most modes move them again.
        Group基準点.Left = 6
        Group基準点.Top = 6
        Group大きさ.Left = 136
        Group大きさ.Top = 6
        Group基準座標.Left = 136
        Group基準座標.Top = 97
        Group壁番号.Left = 6
        Group壁番号.Top = 97
        ' Repeats the first statement of the method. The flag already holds True here.
        SharedState.ZokuseiHensyuFormChk = True
        ' Timer1 ticks every 500 ms, but stays off for WorkStyle 35 and 112 and when
        ' ZokuseiHensyuChk is 1.
        Me.Timer1.Interval = 500
        If SharedState.WorkStyle = TypeWorkStyle.StairView Then
            Me.Timer1.Enabled = False
        ElseIf SharedState.WorkStyle = 112 Then
            Me.Timer1.Enabled = False
        Else
            ' Only a value of exactly 1 keeps Timer1 off here. Any other value, 0 included, starts
            ' the 500 ms timer.
            If SharedState.ZokuseiHensyuChk = 1 Then
                Me.Timer1.Enabled = False
            Else
                Me.Timer1.Enabled = True
            End If
        End If
        ' Each numeric entry box gets Messages.idb, the same value that the branches below pass to
        ' Format as the pattern. A box that no branch fills keeps this text.
        Me.TextXDirectionLength.Text = Messages.idb
        Me.TextYDirectionLength.Text = Messages.idb
        Me.TextXCoordBase.Text = Messages.idb
        Me.TextYCoordBase.Text = Messages.idb
        Me.Text斜め軸長.Text = Messages.idb
        Me.TextXCoordOffset.Text = Messages.idb
        Me.TextYCoordOffset.Text = Messages.idb
        Me.TextXDirectionChange.Text = Messages.idb
        Me.TextYDirectionChange.Text = Messages.idb
        Me.Text斜め軸増減.Text = Messages.idb


        ' Each mode keeps its own saved window position in KoFormSettei: mode 0 uses row 0, 1 row
        ' 1, 3 row 2, 4 row 3, 6 row 4, 2 row 5, 11 row 6 and 12 row 17. Column 0 is Left and
        ' column 1 is Top. A zero means no saved position, and the form then opens 30 pixels right
        ' of and below the main CAD window.
        If SharedState.WorkSentakuSyile = 1 Then
            If SharedState.KoFormSettei(1, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(1, 0)
            End If
            If SharedState.KoFormSettei(1, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(1, 1)
            End If

            ' ToolTip2 gets its icon and its Messages.jml title only in mode 1. No per-control
            ' tooltip text for ToolTip2 is set in this method.
            Me.ToolTip2.ToolTipIcon = ToolTipIcon.Info
            Me.ToolTip2.ToolTipTitle = Messages.jml
            ' Runs first in mode 1, ahead of the 耐力低減計算 visibility switches, the layout, and the
            ' spec radios that are checked from CadData or SutiNyurokuData further down.
            Call UpdateWallSpecRadios()

            ' 1 hides the joint tension controls and disables Group開口低減方法面材高. 2 shows and enables
            ' them. Other values leave the designer state.
            If SharedState.耐力低減計算 = 1 Then
                Me.Label27.Visible = False
                Me.Text接合部短期引張.Visible = False
                Me.Button柱頭柱脚接合部説明.Visible = False
                Me.Button建告1460呼出.Visible = False
                Me.Group開口低減方法面材高.Enabled = False
            ElseIf SharedState.耐力低減計算 = 2 Then
                Me.Label27.Visible = True
                Me.Text接合部短期引張.Visible = True
                Me.Button柱頭柱脚接合部説明.Visible = True
                Me.Button建告1460呼出.Visible = True
                Me.Group開口低減方法面材高.Enabled = True

            End If

            ' Compact layout for WorkStyle 112: 360 by 437 for either TaiShindan value.
            If SharedState.WorkStyle = 112 Then
                Me.Width = 360
                If SharedState.TaiShindan = 1 Then
                    Me.Height = 437
                Else
                    Me.Height = 437
                End If

                ' The off-screen test needs the final Width and Height, so it must follow the
                ' sizing above. It resets when the right edge passes HyojiGamenW, the bottom
                ' passes HyojiGamenH, or either corner coordinate is negative. For example,
                ' HyojiGamenW 1280 with Left 1000 and Width 360 gives 1360 and resets. Zeroing the
                ' saved slot also makes the next open use the default offset.
                If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
                 SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
                 Me.Left < 0 Or Me.Top < 0 Then
                    SharedState.KoFormSettei(1, 0) = 0
                    Me.Left = My.Forms.maincad.Left + 30
                    SharedState.KoFormSettei(1, 1) = 0
                    Me.Top = My.Forms.maincad.Top + 30
                End If
                ' The compact layout does not make Group基準点, Group大きさ or Group基準座標 visible. It
                ' shows the wall-number and joint groups, plus the foundation group when Kaisu is
                ' 1.
                Me.Group壁番号.Visible = True
                Me.Group接合部仕様.Visible = True
                ' Kaisu 1 shows the foundation group and its check box. For any other Kaisu, both
                ' keep their designer visibility.
                If SharedState.Kaisu = 1 Then
                    Me.Group基礎仕様.Visible = True
                    Me.Check基礎仕様.Visible = True
                    ' Ends unchecked. Setting True first guarantees the False assignment is a real
                    ' change, so CheckedChanged fires for it whatever the box held before.
                    Me.Check基礎仕様.Checked = True
                    Me.Check基礎仕様.Checked = False

                End If
                Me.Check壁番号.Visible = True
                Me.Check開口低減の根拠.Visible = True
                ' The height groups show only when the type code is not 1, while their check boxes
                ' show regardless.
                If SharedState.CadData(SharedState.WWorkLine, 0) <> 1 Then
                    Me.Group壁内法高.Visible = True
                    Me.Group外面材要素高.Visible = True
                    Me.Group内面材要素高.Visible = True
                    Me.Group階高変更.Visible = True
                End If
                Me.Check接合部仕様.Visible = True
                Me.Check壁内法高.Visible = True
                Me.Check外面材要素高.Visible = True
                Me.Check内面材要素高.Visible = True
                Me.Check横架材上端上端.Visible = True
                ' Same True-then-False pattern: every check box ends cleared, and each one's
                ' CheckedChanged runs for the final change even if it started unchecked.
                Me.Check壁番号.Checked = True
                Me.Check開口低減の根拠.Checked = True
                Me.Check接合部仕様.Checked = True
                Me.Check壁内法高.Checked = True
                Me.Check外面材要素高.Checked = True
                Me.Check内面材要素高.Checked = True
                Me.Check横架材上端上端.Checked = True
                Me.Check壁番号.Checked = False
                Me.Check開口低減の根拠.Checked = False
                Me.Check接合部仕様.Checked = False
                Me.Check壁内法高.Checked = False
                Me.Check外面材要素高.Checked = False
                Me.Check内面材要素高.Checked = False
                Me.Check横架材上端上端.Checked = False
                ' Fixed coordinates for the compact layout. Group壁番号 sits at the left edge, the
                ' other groups sit at Lefts 136, 209 and 281, the height groups share Top 148, and
                ' both buttons share Top 218.
                Me.Group壁番号.Left = 6
                Me.Group壁番号.Top = 6
                Me.Group接合部仕様.Left = 136
                Me.Group接合部仕様.Top = 6
                Me.Group基礎仕様.Left = 281
                Me.Group基礎仕様.Top = 6
                Me.Group階高変更.Left = 136
                Me.Group階高変更.Top = 102
                Me.Group壁内法高.Left = 136
                Me.Group壁内法高.Top = 148
                Me.Group外面材要素高.Left = 209
                Me.Group外面材要素高.Top = 148
                Me.Group内面材要素高.Left = 281
                Me.Group内面材要素高.Top = 148
                Me.Button設定.Left = 58
                Me.Button設定.Top = 218
                Me.Button終了.Left = 195
                Me.Button終了.Top = 218

                ' The TaiShindan test chooses between two identical placements: Group開口低減 at (6,
                ' 253), with ListBox7 six pixels below its bottom edge.
                If SharedState.TaiShindan = 1 Then
                    Me.Group開口低減.Left = 6
                    Me.Group開口低減.Top = 253
                    Me.ListBox7.Left = 6
                    ' For example, a Group開口低減 height of 100 gives ListBox7 a Top of 253 + 100 + 6
                    ' = 359.
                    Me.ListBox7.Top = Me.Group開口低減.Top + Me.Group開口低減.Height + 6
                Else
                    Me.Group開口低減.Left = 6
                    Me.Group開口低減.Top = 253
                    Me.ListBox7.Left = 6
                    Me.ListBox7.Top = Me.Group開口低減.Top + Me.Group開口低減.Height + 6
                End If

                ' The outer and inner element-height boxes start disabled in this layout, and
                ' nothing later in this path enables them.
                Me.Text外面材要素高.Enabled = False
                Me.Text内面材要素高.Enabled = False
                ' TaiShindanKOHO 2 hides Group開口低減 in every mode-1 layout.
                If SharedState.TaiShindanKOHO = 2 Then
                    Me.Group開口低減.Visible = False
                Else
                    Me.Group開口低減.Visible = True
                End If
                ' Repeats the Kaisu 1 test from above, for Group基礎仕様 alone.
                If SharedState.Kaisu = 1 Then
                    Me.Group基礎仕様.Visible = True
                End If
                ' CadData column 9 holds the wall spec as a 1-based number. Stored 1..20 select
                ' Radio壁複仕様01..20 and 21..40 select A..T; for example, stored 21 gives index 20
                ' and Radio壁複仕様A. Any other value leaves the spec radios untouched.
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 0 Then Me.Radio壁複仕様01.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 1 Then Me.Radio壁複仕様02.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 2 Then Me.Radio壁複仕様03.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 3 Then Me.Radio壁複仕様04.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 4 Then Me.Radio壁複仕様05.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 5 Then Me.Radio壁複仕様06.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 6 Then Me.Radio壁複仕様07.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 7 Then Me.Radio壁複仕様08.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 8 Then Me.Radio壁複仕様09.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 9 Then Me.Radio壁複仕様10.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 10 Then Me.Radio壁複仕様11.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 11 Then Me.Radio壁複仕様12.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 12 Then Me.Radio壁複仕様13.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 13 Then Me.Radio壁複仕様14.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 14 Then Me.Radio壁複仕様15.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 15 Then Me.Radio壁複仕様16.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 16 Then Me.Radio壁複仕様17.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 17 Then Me.Radio壁複仕様18.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 18 Then Me.Radio壁複仕様19.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 19 Then Me.Radio壁複仕様20.Checked = True

                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 20 Then Me.Radio壁複仕様A.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 21 Then Me.Radio壁複仕様B.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 22 Then Me.Radio壁複仕様C.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 23 Then Me.Radio壁複仕様D.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 24 Then Me.Radio壁複仕様E.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 25 Then Me.Radio壁複仕様F.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 26 Then Me.Radio壁複仕様G.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 27 Then Me.Radio壁複仕様H.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 28 Then Me.Radio壁複仕様I.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 29 Then Me.Radio壁複仕様J.Checked = True

                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 30 Then Me.Radio壁複仕様K.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 31 Then Me.Radio壁複仕様L.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 32 Then Me.Radio壁複仕様M.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 33 Then Me.Radio壁複仕様N.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 34 Then Me.Radio壁複仕様O.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 35 Then Me.Radio壁複仕様P.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 36 Then Me.Radio壁複仕様Q.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 37 Then Me.Radio壁複仕様R.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 38 Then Me.Radio壁複仕様S.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 39 Then Me.Radio壁複仕様T.Checked = True
                ' Kept 1-based, matching the other branch, where 1 is added to the 0-based
                ' SutiNyurokuData(5).
                _countThree = CInt(Val(SharedState.CadData(SharedState.WWorkLine, 9)))
                ' Called once _countThree holds the stored spec number from CadData column 9, and
                ' before the opening-width radios are set.
                Call RefreshWallList()

                ' Width code 0 or 1 picks one of the two width radios. The opening kind is read
                ' only when the width code is 1 to 3; otherwise both kind radios are cleared.
                If Val(SharedState.CadData(SharedState.WWorkLine, 20)) = 0 Then Me.Radio開口幅1.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 20)) = 1 Then Me.Radio開口幅2.Checked = True
                ' Val is taken separately for each bound. Code 1 checks Radio開口幅2 above and also
                ' passes this range. Codes 2 and 3 pass the range without checking either width
                ' radio. Code 0 checks Radio開口幅1 and falls to the Else branch, which clears both
                ' kind radios.
                If Val(SharedState.CadData(SharedState.WWorkLine, 20)) >= 1 And Val(SharedState.CadData(SharedState.WWorkLine, 20)) <= 3 Then
                    If Val(SharedState.CadData(SharedState.WWorkLine, 21)) = 1 Then Me.Radio開口種1.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 21)) = 2 Then Me.Radio開口種2.Checked = True
                Else
                    Me.Radio開口種1.Checked = False
                    Me.Radio開口種2.Checked = False

                End If

                Me.ListBox7.Items.Clear()
                Me.ListBox7.Visible = True
                ' Leaving here skips the lines after this If block that hide Group部屋名 and
                ' Group物置高, so in the WorkStyle 112 layout those two keep their designer
                ' visibility.
                Exit Sub

            Else

                ' General mode-1 layout. The base-point, size and coordinate groups appear
                ' together with the wall-number and joint groups and Button計算. Later type-code
                ' checks may hide some of them again.
                Me.Group基準点.Visible = True
                Me.Group大きさ.Visible = True
                Me.Group基準座標.Visible = True
                Me.Group壁番号.Visible = True
                Me.Group接合部仕様.Visible = True
                Me.Button計算.Visible = True

                If SharedState.Kaisu = 1 Then
                    Me.Group基礎仕様.Visible = True
                End If
                ' These two positions are provisional. Both the WorkStyle 35 branch and the other
                ' branch below recompute them from the chained group heights.
                Me.Group接合部仕様.Left = 136
                Me.Group接合部仕様.Top = 184
                Me.Group基礎仕様.Left = 281
                Me.Group基礎仕様.Top = 184
                ' The diagonal-length box, Button7 and Label4 are made usable for every general
                ' mode-1 open. The WorkStyle 35 branch then disables Button7 and Label4 again.
                Me.Text斜め軸長.Visible = True
                Me.Button7.Visible = True
                Me.Button7.Enabled = True
                Me.Label4.Enabled = True

                ' Fixed rows inside the size group: the text boxes sit at 16 and 38, and their
                ' labels sit three pixels lower, at 19 and 41.
                Me.TextXDirectionLength.Top = 16
                Me.TextYDirectionLength.Top = 38
                Me.Label2.Top = 19
                Me.Label3.Top = 41

                Me.Text斜め軸増減.Visible = True
                Me.Button3.Visible = True
                Me.Button6.Visible = True
                ' The change boxes use the same 16 and 38 rows. Button1 and Button4 sit on the X
                ' row at 14, and Button2 and Button5 sit on the Y row at 36.
                Me.TextXDirectionChange.Top = 16
                Me.TextYDirectionChange.Top = 38
                Me.Button1.Top = 14
                Me.Button2.Top = 36
                Me.Button4.Top = 14
                Me.Button5.Top = 36

                ' Cleared for both general mode-1 branches. This method assigns it nowhere else.
                _flagThree = False

                ' WorkStyle 35 takes the Else below, which fills the fields from SutiNyurokuData
                ' and clears the WWCoord endpoints. Other styles read the selected CadData row.
                If SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                    ' Same width as the compact layout. TaiShindan 1 gives 572, and every other
                    ' value gives 663, which is 91 pixels taller.
                    Me.Width = 360

                    If SharedState.TaiShindan = 1 Then
                        Me.Height = 572
                    Else
                        Me.Height = 663
                    End If
                    ' Groups are chained downward: each Top is the previous group's Top plus its
                    ' Height plus a 6-pixel gap. Resizing one group in the designer therefore
                    ' moves everything below it. With Group基準座標 at Top 97 and a height of 80,
                    ' Group階高変更 lands at 183.
                    Me.Group階高変更.Left = Me.Group基準座標.Left
                    Me.Group階高変更.Top = Me.Group基準座標.Top + Me.Group基準座標.Height + 6
                    Me.Group壁内法高.Left = Me.Group階高変更.Left
                    Me.Group壁内法高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    ' The two element-height groups share the Top of Group壁内法高. Their Lefts are
                    ' fixed at 209 and 281, so only their Top follows the chain.
                    Me.Group外面材要素高.Left = 209
                    Me.Group外面材要素高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    Me.Group内面材要素高.Left = 281
                    Me.Group内面材要素高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    ' Group接合部仕様 and Group基礎仕様 form the next row under Group内面材要素高: one in the
                    ' Group基準座標 column, the other at Left 281.
                    Me.Group接合部仕様.Left = Me.Group基準座標.Left
                    Me.Group接合部仕様.Top = Me.Group内面材要素高.Top + Me.Group内面材要素高.Height + 6

                    Me.Group基礎仕様.Left = 281
                    Me.Group基礎仕様.Top = Me.Group内面材要素高.Top + Me.Group内面材要素高.Height + 6

                    ' The four Group劣化程度 groups are placed only when TaiShindan is 2. Group開口低減 is
                    ' then placed below Group劣化程度4, so these lines must run before it.
                    If SharedState.TaiShindan = 2 Then
                        Me.Group劣化程度1.Visible = True
                        Me.Group劣化程度2.Visible = True
                        Me.Group劣化程度3.Visible = True
                        Me.Group劣化程度4.Visible = True
                        Me.Group劣化程度1.Left = 6
                        ' All four degradation groups share one Top, at Lefts 6, 93, 180 and 268.
                        ' For example, Group基礎仕様 at Top 300 with height 60 puts all four at 366.
                        Me.Group劣化程度1.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度2.Left = 93
                        Me.Group劣化程度2.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度3.Left = 180
                        Me.Group劣化程度3.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度4.Left = 268
                        Me.Group劣化程度4.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6

                    End If



                    Me.Group開口低減.Left = 6
                    If SharedState.TaiShindan = 1 Then
                        Me.Group開口低減.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                    Else
                        ' Relies on Group劣化程度4 being positioned above. For TaiShindan values other
                        ' than 1 and 2, its designer position is used.
                        Me.Group開口低減.Top = Me.Group劣化程度4.Top + Me.Group劣化程度4.Height + 6
                    End If

                    ' ListBox7 uses a 5-pixel gap here, one less than the 6 used between the
                    ' groups above it.
                    Me.ListBox7.Top = Me.Group開口低減.Top + Me.Group開口低減.Height + 5
                    Me.ListBox7.Left = 6
                    Me.ListBox7.Items.Clear()
                    Me.ListBox7.Visible = True

                    ' The two buttons stack in the left column at Top 305 and 335.
                    Me.Button設定.Left = 19
                    Me.Button設定.Top = 305
                    Me.Button終了.Left = 19
                    Me.Button終了.Top = 335
                    If SharedState.TaiShindanKOHO = 2 Then
                        Me.Group開口低減.Visible = False
                    Else
                        Me.Group開口低減.Visible = True

                    End If
                    ' Group壁内法高 is not made visible in this branch. Only the compact layout (for
                    ' type codes other than 1) and the WorkStyle 35 branch show it.
                    Me.Group外面材要素高.Visible = True
                    Me.Group内面材要素高.Visible = True
                    Me.Group階高変更.Visible = True

                    ' All nine base-point radios are hidden, then only the three lying on the
                    ' element's line are shown. Kijunten codes: 8 Lu, 3 Lm, 7 Ld, 1 Cu, 0 Cm, 2
                    ' Cd, 5 Ru, 4 Rm, 6 Rd.
                    Me.RadioBaseLu.Visible = False
                    Me.RadioBaseLm.Visible = False
                    Me.RadioBaseLd.Visible = False
                    Me.RadioBaseCu.Visible = False
                    Me.RadioBaseCm.Visible = False
                    Me.RadioBaseCd.Visible = False
                    Me.RadioBaseRu.Visible = False
                    Me.RadioBaseRm.Visible = False
                    Me.RadioBaseRd.Visible = False
                    ' Equal X means a vertical line: only the centre column is shown, and Kijunten
                    ' is forced to 1 or 2 (1 if it was neither). Equal X and Y together also land
                    ' here. Equal Y gives the middle row, with 3 or 4.
                    If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                        Me.RadioBaseCu.Visible = True
                        Me.RadioBaseCm.Visible = True
                        Me.RadioBaseCd.Visible = True
                        If SharedState.Kijunten <> TypeKijunten.CenterUpper And SharedState.Kijunten <> TypeKijunten.CenterDown Then SharedState.Kijunten = TypeKijunten.CenterUpper
                    ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                        Me.RadioBaseLm.Visible = True
                        Me.RadioBaseCm.Visible = True
                        Me.RadioBaseRm.Visible = True
                        If SharedState.Kijunten <> TypeKijunten.LeftCenter And SharedState.Kijunten <> TypeKijunten.RightCenter Then SharedState.Kijunten = TypeKijunten.LeftCenter
                    ElseIf SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            Me.RadioBaseLd.Visible = True
                            Me.RadioBaseCm.Visible = True
                            Me.RadioBaseRu.Visible = True
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then SharedState.Kijunten = TypeKijunten.RightUpper
                        Else
                            Me.RadioBaseLu.Visible = True
                            Me.RadioBaseCm.Visible = True
                            Me.RadioBaseRd.Visible = True
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then SharedState.Kijunten = TypeKijunten.RightDown
                        End If
                    ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            Me.RadioBaseLu.Visible = True
                            Me.RadioBaseCm.Visible = True
                            Me.RadioBaseRd.Visible = True
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then SharedState.Kijunten = TypeKijunten.RightDown
                        Else
                            Me.RadioBaseLd.Visible = True
                            Me.RadioBaseCm.Visible = True
                            Me.RadioBaseRu.Visible = True
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then SharedState.Kijunten = TypeKijunten.RightUpper
                        End If
                    End If
                    ' The writes to SharedState.Kijunten above persist after this dialog. Here,
                    ' only codes 1, 3, 5 and 6 check a radio.
                    If SharedState.Kijunten = TypeKijunten.CenterUpper Then Me.RadioBaseCu.Checked = True
                    If SharedState.Kijunten = TypeKijunten.LeftCenter Then Me.RadioBaseLm.Checked = True
                    If SharedState.Kijunten = TypeKijunten.RightUpper Then Me.RadioBaseRu.Checked = True
                    If SharedState.Kijunten = TypeKijunten.RightDown Then Me.RadioBaseRd.Checked = True
                    ' CadData column 0 is the element type code. Type 4 shows Group壁番号. Type 1
                    ' also hides Group接合部仕様, Group基礎仕様 and Group制震金具.
                    If SharedState.CadData(SharedState.WWorkLine, 0) = 4 Then
                        Me.Group壁番号.Visible = True
                    Else

                        Me.Group壁番号.Visible = False
                        If SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then
                            Me.Group接合部仕様.Visible = False
                            Me.Group基礎仕様.Visible = False
                            Me.Group制震金具.Visible = False
                        End If
                    End If

                Else
                    ' The title, the Button設定 caption and the Group基準座標 caption come from Messages
                    ' entries. Panel1, hidden in the common setup, is shown only here in mode 1.
                    Me.Text = Messages.kzn
                    Me.Panel1.Visible = True
                    Me.Button設定.Text = Messages.kzo
                    Me.Group基準座標.Text = Messages.kzp

                    ' Anything reading WWCoordX1..Y2 after the dialog opens in this path sees
                    ' zeros.
                    SharedState.WWCoordX1 = 0
                    SharedState.WWCoordX2 = 0
                    SharedState.WWCoordY1 = 0
                    SharedState.WWCoordY2 = 0
                    ' 100 is treated as the first spec. This reset must come before _countThree so
                    ' that 100 yields 1, not 101.
                    If SharedState.SutiNyurokuData(5) = 100 Then
                        SharedState.SutiNyurokuData(5) = 0
                    End If
                    ' For example, a stored 39, which selects Radio壁複仕様T below, gives _countThree
                    ' 40.
                    _countThree = CInt(Val(SharedState.SutiNyurokuData(5)) + 1)

                    ' SutiNyurokuData(5) is 0-based: 0..19 map to Radio壁複仕様01..20 and 20..39 to
                    ' A..T.
                    If SharedState.SutiNyurokuData(5) = 0 Then Me.Radio壁複仕様01.Checked = True
                    If SharedState.SutiNyurokuData(5) = 1 Then Me.Radio壁複仕様02.Checked = True
                    If SharedState.SutiNyurokuData(5) = 2 Then Me.Radio壁複仕様03.Checked = True
                    If SharedState.SutiNyurokuData(5) = 3 Then Me.Radio壁複仕様04.Checked = True
                    If SharedState.SutiNyurokuData(5) = 4 Then Me.Radio壁複仕様05.Checked = True
                    If SharedState.SutiNyurokuData(5) = 5 Then Me.Radio壁複仕様06.Checked = True
                    If SharedState.SutiNyurokuData(5) = 6 Then Me.Radio壁複仕様07.Checked = True
                    If SharedState.SutiNyurokuData(5) = 7 Then Me.Radio壁複仕様08.Checked = True
                    If SharedState.SutiNyurokuData(5) = 8 Then Me.Radio壁複仕様09.Checked = True
                    If SharedState.SutiNyurokuData(5) = 9 Then Me.Radio壁複仕様10.Checked = True
                    If SharedState.SutiNyurokuData(5) = 10 Then Me.Radio壁複仕様11.Checked = True
                    If SharedState.SutiNyurokuData(5) = 11 Then Me.Radio壁複仕様12.Checked = True
                    If SharedState.SutiNyurokuData(5) = 12 Then Me.Radio壁複仕様13.Checked = True
                    If SharedState.SutiNyurokuData(5) = 13 Then Me.Radio壁複仕様14.Checked = True
                    If SharedState.SutiNyurokuData(5) = 14 Then Me.Radio壁複仕様15.Checked = True
                    If SharedState.SutiNyurokuData(5) = 15 Then Me.Radio壁複仕様16.Checked = True
                    If SharedState.SutiNyurokuData(5) = 16 Then Me.Radio壁複仕様17.Checked = True
                    If SharedState.SutiNyurokuData(5) = 17 Then Me.Radio壁複仕様18.Checked = True
                    If SharedState.SutiNyurokuData(5) = 18 Then Me.Radio壁複仕様19.Checked = True
                    If SharedState.SutiNyurokuData(5) = 19 Then Me.Radio壁複仕様20.Checked = True

                    If SharedState.SutiNyurokuData(5) = 20 Then Me.Radio壁複仕様A.Checked = True
                    If SharedState.SutiNyurokuData(5) = 21 Then Me.Radio壁複仕様B.Checked = True
                    If SharedState.SutiNyurokuData(5) = 22 Then Me.Radio壁複仕様C.Checked = True
                    If SharedState.SutiNyurokuData(5) = 23 Then Me.Radio壁複仕様D.Checked = True
                    If SharedState.SutiNyurokuData(5) = 24 Then Me.Radio壁複仕様E.Checked = True
                    If SharedState.SutiNyurokuData(5) = 25 Then Me.Radio壁複仕様F.Checked = True
                    If SharedState.SutiNyurokuData(5) = 26 Then Me.Radio壁複仕様G.Checked = True
                    If SharedState.SutiNyurokuData(5) = 27 Then Me.Radio壁複仕様H.Checked = True
                    If SharedState.SutiNyurokuData(5) = 28 Then Me.Radio壁複仕様I.Checked = True
                    If SharedState.SutiNyurokuData(5) = 29 Then Me.Radio壁複仕様J.Checked = True

                    If SharedState.SutiNyurokuData(5) = 30 Then Me.Radio壁複仕様K.Checked = True
                    If SharedState.SutiNyurokuData(5) = 31 Then Me.Radio壁複仕様L.Checked = True
                    If SharedState.SutiNyurokuData(5) = 32 Then Me.Radio壁複仕様M.Checked = True
                    If SharedState.SutiNyurokuData(5) = 33 Then Me.Radio壁複仕様N.Checked = True
                    If SharedState.SutiNyurokuData(5) = 34 Then Me.Radio壁複仕様O.Checked = True
                    If SharedState.SutiNyurokuData(5) = 35 Then Me.Radio壁複仕様P.Checked = True
                    If SharedState.SutiNyurokuData(5) = 36 Then Me.Radio壁複仕様Q.Checked = True
                    If SharedState.SutiNyurokuData(5) = 37 Then Me.Radio壁複仕様R.Checked = True
                    If SharedState.SutiNyurokuData(5) = 38 Then Me.Radio壁複仕様S.Checked = True
                    If SharedState.SutiNyurokuData(5) = 39 Then Me.Radio壁複仕様T.Checked = True


                    ' SutiNyurokuData(0) picks the direction: 0 checks the X radio and 1 the Y
                    ' radio. Any other value leaves both as designed, and then the base-point
                    ' preselection further down does nothing.
                    If SharedState.SutiNyurokuData(0) = 0 Then Me.RadioButtonXDirection.Checked = True
                    If SharedState.SutiNyurokuData(0) = 1 Then Me.RadioButtonYDirection.Checked = True

                    ' The offset boxes are hidden here and once more after the joint and
                    ' foundation radios. No branch in this method shows them.
                    Me.TextXCoordOffset.Visible = False
                    Me.TextYCoordOffset.Visible = False
                    ' A zero stored length defaults to twice GRID; for example, GRID 910 shows
                    ' 1820.
                    If SharedState.SutiNyurokuData(3) = 0 Then
                        Me.TextXDirectionLength.Text = Format(SharedState.GRID * 2, Messages.idb)
                    Else
                        Me.TextXDirectionLength.Text = Format(SharedState.SutiNyurokuData(3), Messages.idb)
                    End If
                    If SharedState.SutiNyurokuData(4) = 0 Then
                        Me.TextYDirectionLength.Text = Format(SharedState.GRID * 2, Messages.idb)
                    Else
                        Me.TextYDirectionLength.Text = Format(SharedState.SutiNyurokuData(4), Messages.idb)
                    End If
                    ' The change boxes take SutiNyurokuData 21 and 22 as they are. A stored zero
                    ' is shown formatted, with no GRID default as the lengths have.
                    Me.TextXDirectionChange.Text = Format(SharedState.SutiNyurokuData(21), Messages.idb)
                    Me.TextYDirectionChange.Text = Format(SharedState.SutiNyurokuData(22), Messages.idb)
                    ' HooiKaiten is put into the box without Format.
                    Me.Text回転角度.Text = SharedState.HooiKaiten

                    ' The centre-middle point cannot be chosen in this path, so it is disabled and
                    ' greyed.
                    Me.RadioBaseCm.Enabled = False
                    Me.RadioBaseCm.BackColor = Color.DarkGray

                    ' Uses the Kijunten captured at load. For X direction only codes 3 and 4
                    ' preselect Lm or Rm; for Y direction only 1 and 2 preselect Cu or Cd. Other
                    ' codes leave the radios as they were.
                    If Me.RadioButtonXDirection.Checked = True Then
                        If _itemTen = 3 Or _itemTen = 4 Then
                            If _itemTen = 3 Then Me.RadioBaseLm.Checked = True
                            If _itemTen = 4 Then Me.RadioBaseRm.Checked = True
                        End If
                    ElseIf Me.RadioButtonYDirection.Checked = True Then
                        If _itemTen = 1 Then Me.RadioBaseCu.Checked = True
                        If _itemTen = 2 Then Me.RadioBaseCd.Checked = True
                    End If

                    ' Button7 and Label4 were enabled by the shared mode-1 setup above and are
                    ' disabled again for this path.
                    Me.Button7.Enabled = False
                    Me.Label4.Enabled = False

                    ' WWSetugoNo codes 1..4 map to Radio接仕変1..4. TaiShindan 1 always reads slot 1;
                    ' TaiShindan 2 reads the slot for Kaisu.
                    If SharedState.TaiShindan = 1 Then
                        If SharedState.WWSetugoNo(1) = 1 Then Me.Radio接仕変1.Checked = True
                        If SharedState.WWSetugoNo(1) = 2 Then Me.Radio接仕変2.Checked = True
                        If SharedState.WWSetugoNo(1) = 3 Then Me.Radio接仕変3.Checked = True
                        If SharedState.WWSetugoNo(1) = 4 Then Me.Radio接仕変4.Checked = True
                    ElseIf SharedState.TaiShindan = 2 Then
                        ' For example, Kaisu 2 reads WWSetugoNo(2). A Kaisu outside the array
                        ' bounds raises an error that On Error Resume Next skips, which leaves the
                        ' joint radios as they were.
                        If SharedState.WWSetugoNo(SharedState.Kaisu) = 1 Then Me.Radio接仕変1.Checked = True
                        If SharedState.WWSetugoNo(SharedState.Kaisu) = 2 Then Me.Radio接仕変2.Checked = True
                        If SharedState.WWSetugoNo(SharedState.Kaisu) = 3 Then Me.Radio接仕変3.Checked = True
                        If SharedState.WWSetugoNo(SharedState.Kaisu) = 4 Then Me.Radio接仕変4.Checked = True
                    End If


                    ' The first width radio is always checked in this path. The opening kind
                    ' radios are not touched.
                    Me.Radio開口幅1.Checked = True
                    ' KisoBunRui 1..3 selects Radio基仕変1..3; other values leave none checked.
                    If SharedState.KisoBunRui = 1 Then Me.Radio基仕変1.Checked = True
                    If SharedState.KisoBunRui = 2 Then Me.Radio基仕変2.Checked = True
                    If SharedState.KisoBunRui = 3 Then Me.Radio基仕変3.Checked = True

                    Me.TextXCoordOffset.Visible = False
                    Me.TextYCoordOffset.Visible = False

                    ' Each height is 47 pixels more than in the other general mode-1 branch (619
                    ' against 572, 710 against 663). Group回転 is placed and shown only in this
                    ' branch.
                    Me.Width = 360

                    If SharedState.TaiShindan = 1 Then
                        Me.Height = 619
                    Else
                        Me.Height = 710
                    End If

                    Me.Group階高変更.Left = Me.Group基準座標.Left
                    Me.Group階高変更.Top = Me.Group基準座標.Top + Me.Group基準座標.Height + 6
                    ' Group壁内法高 takes its Left straight from Group基準座標. The other branch copies it
                    ' from Group階高変更, which holds the same value.
                    Me.Group壁内法高.Left = Me.Group基準座標.Left
                    Me.Group壁内法高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    Me.Group外面材要素高.Left = 209
                    Me.Group外面材要素高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    Me.Group内面材要素高.Left = 281
                    Me.Group内面材要素高.Top = Me.Group階高変更.Top + Me.Group階高変更.Height + 6
                    Me.Group接合部仕様.Left = Me.Group基準座標.Left
                    Me.Group接合部仕様.Top = Me.Group内面材要素高.Top + Me.Group内面材要素高.Height + 6

                    Me.Group基礎仕様.Left = 281
                    Me.Group基礎仕様.Top = Me.Group内面材要素高.Top + Me.Group内面材要素高.Height + 6

                    If SharedState.TaiShindan = 2 Then
                        Me.Group劣化程度1.Visible = True
                        Me.Group劣化程度2.Visible = True
                        Me.Group劣化程度3.Visible = True
                        Me.Group劣化程度4.Visible = True
                        Me.Group劣化程度1.Left = 6
                        Me.Group劣化程度1.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度2.Left = 93
                        Me.Group劣化程度2.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度3.Left = 180
                        Me.Group劣化程度3.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                        Me.Group劣化程度4.Left = 268
                        Me.Group劣化程度4.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6

                        ' The four degradation radios reset to option 1 on every open. The check
                        ' boxes below are restored from SutiNyurokuData 23, 24, 33, 34 and 35,
                        ' where 1 means checked and anything else unchecked.
                        Me.Radio軸劣変1.Checked = True
                        Me.Radio外劣変1.Checked = True
                        Me.Radio中劣変1.Checked = True
                        Me.Radio内劣変1.Checked = True

                        If Val(SharedState.SutiNyurokuData(23)) = 1 Then
                            Me.Check接仕変改修.Checked = True
                        Else
                            Me.Check接仕変改修.Checked = False
                        End If
                        If Val(SharedState.SutiNyurokuData(24)) = 1 Then
                            Me.Check基仕変改修.Checked = True
                        Else
                            Me.Check基仕変改修.Checked = False
                        End If
                        If Val(SharedState.SutiNyurokuData(33)) = 1 Then
                            Me.Check外劣変改修.Checked = True
                        Else
                            Me.Check外劣変改修.Checked = False
                        End If
                        If Val(SharedState.SutiNyurokuData(34)) = 1 Then
                            Me.Check中劣変改修.Checked = True
                        Else
                            Me.Check中劣変改修.Checked = False
                        End If
                        If Val(SharedState.SutiNyurokuData(35)) = 1 Then
                            Me.Check内劣変改修.Checked = True
                        Else
                            Me.Check内劣変改修.Checked = False
                        End If
                    End If

                    ' Heights show only when greater than zero, formatted with Messages.ihk. Zero,
                    ' negative or non-numeric entries leave the box empty.
                    If Val(SharedState.SutiNyurokuData(42)) > 0 Then Me.Text階高変更.Text = Format(Val(SharedState.SutiNyurokuData(42)), Messages.ihk) Else _
                    Me.Text階高変更.Text = ""
                    If Val(SharedState.SutiNyurokuData(26)) > 0 Then Me.Text壁内法高.Text = Format(Val(SharedState.SutiNyurokuData(26)), Messages.ihk) Else _
                    Me.Text壁内法高.Text = ""
                    If Val(SharedState.SutiNyurokuData(27)) > 0 Then Me.Text外面材要素高.Text = Format(Val(SharedState.SutiNyurokuData(27)), Messages.ihk) Else _
                    Me.Text外面材要素高.Text = ""
                    If Val(SharedState.SutiNyurokuData(28)) > 0 Then Me.Text内面材要素高.Text = Format(Val(SharedState.SutiNyurokuData(28)), Messages.ihk) Else _
                    Me.Text内面材要素高.Text = ""

                    ' Group開口低減 is placed after the height boxes are filled. Its Top needs the
                    ' final Group基礎仕様 position, or the Group劣化程度4 position set above.
                    Me.Group開口低減.Left = 6
                    If SharedState.TaiShindan = 1 Then
                        Me.Group開口低減.Top = Me.Group基礎仕様.Top + Me.Group基礎仕様.Height + 6
                    Else
                        Me.Group開口低減.Top = Me.Group劣化程度4.Top + Me.Group劣化程度4.Height + 6

                    End If
                    ' In this path Group回転 sits between Group開口低減 and ListBox7, so ListBox7 is
                    ' placed below Group回転.
                    Me.Group回転.Left = 6
                    Me.Group回転.Top = Me.Group開口低減.Top + Me.Group開口低減.Height + 6
                    ' For example, Group開口低減 at Top 400 with height 80 puts Group回転 at 486. A
                    ' Group回転 height of 50 then puts ListBox7 at 542.
                    Me.ListBox7.Top = Me.Group回転.Top + Me.Group回転.Height + 6
                    Me.ListBox7.Left = 6
                    Me.ListBox7.Visible = True
                    ' The buttons use the same left-column spots, Top 305 and 335, as the other
                    ' general mode-1 branch.
                    Me.Button設定.Left = 19
                    Me.Button設定.Top = 305
                    Me.Button終了.Left = 19
                    Me.Button終了.Top = 335
                    If SharedState.TaiShindanKOHO = 2 Then
                        Me.Group開口低減.Visible = False
                    Else
                        Me.Group開口低減.Visible = True

                    End If

                    ' Unlike the other branch, this one shows Group壁内法高 and Group回転 as well.
                    Me.Group壁内法高.Visible = True
                    Me.Group外面材要素高.Visible = True
                    Me.Group内面材要素高.Visible = True
                    Me.Group階高変更.Visible = True
                    Me.Group回転.Visible = True
                End If

            End If

            ' Reached by every mode-1 layout except WorkStyle 112, which exits earlier.
            Me.Group部屋名.Visible = False
            Me.Group物置高.Visible = False


        ElseIf SharedState.WorkSentakuSyile = 0 Then
            ' Mode 0 is the room and floor layout. It uses KoFormSettei row 0, a 363 by 340
            ' window, the room-name list, and the floor radios.
            If SharedState.KoFormSettei(0, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(0, 0)
            End If
            If SharedState.KoFormSettei(0, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(0, 1)
            End If


            ' The size is set before the off-screen test, so the test uses it. The WorkStyle 35
            ' path later widens the form to 416 by 380 without testing again.
            Me.Width = 363
            Me.Height = 340
            ' For example, HyojiGamenH 768 with Top 500 and Height 340 gives 840. Both coordinates
            ' then reset, and both saved slots are zeroed.
            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(0, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(0, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If
            ' Buttons at Top 267, below Group床属性 at 184. Group部屋名 sits at 97, under Group基準点.
            Me.Button設定.Left = 56
            Me.Button設定.Top = 267
            Me.Button終了.Left = 190
            Me.Button終了.Top = 267
            Me.Group床属性.Left = 6
            Me.Group床属性.Top = 184
            Me.Group部屋名.Left = 6
            Me.Group部屋名.Top = 97


            Me.Group基準点.Visible = True
            Me.Group大きさ.Visible = True
            Me.Group基準座標.Visible = True
            Me.Group部屋名.Visible = True
            Me.Group床属性.Visible = True
            Me.Button計算.Visible = True

            ' Group床属性 is disabled when Kaisu is 1.
            If SharedState.Kaisu = 1 Then
                Me.Group床属性.Enabled = False
            End If

            ' 1 is taken by the first test, so only 2 reaches the second. Any other value, 0
            ' included, selects Radio面積重心考慮有.
            If SharedState.FloorAttribute = 1 Then
                Me.Radio面積考慮有重心考慮無.Checked = True
            ElseIf SharedState.FloorAttribute = 1 Or SharedState.FloorAttribute = 2 Then
                Me.Radio面積重心考慮無.Checked = True
            Else
                Me.Radio面積重心考慮有.Checked = True
            End If
            ' In owner-drawn fixed mode, Combo部屋名_DrawItem paints every entry at 15 pixels high.
            ' The handler is attached on each load.
            Me.Combo部屋名.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.Combo部屋名.ItemHeight = 15
            AddHandler Me.Combo部屋名.DrawItem, AddressOf Me.Combo部屋名_DrawItem
            ' Emptied before reading, so repeated opens do not add the file's lines a second time.
            Me.Combo部屋名.Items.Clear()
            ' The room-name list comes from the file Messages.RoomNameFile in KihonFolder, one item per
            ' line. If Dir finds no file, or the file can't be opened, the list stays empty.
            ' FreeFile supplies an unused file number, kept in _countFour.
            If Dir(SharedState.KihonFolder & Messages.RoomNameFile) <> "" Then
                _countFour = FreeFile()
                ' Cleared right before FileOpen, so the loop test below sees only an error from
                ' the open or a read, not one left over from earlier statements under On Error
                ' Resume Next.
                Err.Clear()
                FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile, OpenMode.Input)
                ' If FileOpen failed, Err.Number is already nonzero and the body never runs.
                ' OrElse keeps EOF from being called on the unopened number. Reading stops at end
                ' of file or at the first failed read.
                Do Until Err.Number <> 0 OrElse EOF(_countFour)
                    Me.Combo部屋名.Items.Add(LineInput(_countFour))
                Loop
                ' Runs whether or not reading succeeded. An error from closing a number that never
                ' opened is skipped.
                FileClose(_countFour)
            End If
            ' Set after filling the list, so a name not in the list still appears as typed text.
            Me.Combo部屋名.Text = SharedState.Situmei
            ' SutiNyurokuData(16) values 0..4 select RadioButton9..13; for example, 2 gives 5 and
            ' RadioButton11.
            If SharedState.SutiNyurokuData(16) + 3 = 3 Then Me.RadioButton9.Checked = True
            If SharedState.SutiNyurokuData(16) + 3 = 4 Then Me.RadioButton10.Checked = True
            If SharedState.SutiNyurokuData(16) + 3 = 5 Then Me.RadioButton11.Checked = True
            If SharedState.SutiNyurokuData(16) + 3 = 6 Then Me.RadioButton12.Checked = True
            If SharedState.SutiNyurokuData(16) + 3 = 7 Then Me.RadioButton13.Checked = True

            ' Records whether the selected CadData row has type code 1. Every other code,
            ' including an unreadable row, gives False.
            If SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then
                _flagTwo = True
            Else
                _flagTwo = False
            End If
            ' WorkStyle 35 widens the form so Group帖数 at Left 354 fits. The room name and the two
            ' lengths come from SutiNyurokuData 9, 7 and 8.
            If SharedState.WorkStyle = TypeWorkStyle.StairView Then
                Me.Width = 416
                Me.Height = 380
                Me.Group回転.Visible = True
                Me.Group回転.Left = 6
                Me.Group回転.Top = 261
                Me.Group部屋種類.Visible = True
                Me.Group部屋種類.Left = 255
                Me.Group部屋種類.Top = 184
                Me.Group帖数.Visible = True
                Me.Group帖数.Left = 354
                Me.Group帖数.Top = 6
                Me.Button設定.Top = 311
                Me.Button終了.Top = 311
                Me.Text = Messages.kzq
                Me.Button設定.Text = Messages.kzo
                Me.Group基準座標.Text = Messages.kzp
                ' Replaces the Situmei text set above with SutiNyurokuData(9).
                Me.Combo部屋名.Text = SharedState.SutiNyurokuData(9)
                SharedState.WWCoordX1 = 0
                SharedState.WWCoordX2 = 0
                SharedState.WWCoordY1 = 0
                SharedState.WWCoordY2 = 0
                Me.TextXCoordOffset.Visible = False
                Me.TextYCoordOffset.Visible = False
                ' Lengths come from SutiNyurokuData 7 and 8 here, not from 3 and 4 as in mode 1. A
                ' zero is shown as is, with no GRID default.
                Me.TextXDirectionLength.Text = Format(SharedState.SutiNyurokuData(7), Messages.idb)
                Me.TextYDirectionLength.Text = Format(SharedState.SutiNyurokuData(8), Messages.idb)

                Me.TextXDirectionChange.Text = Format(SharedState.SutiNyurokuData(21), Messages.idb)
                Me.TextYDirectionChange.Text = Format(SharedState.SutiNyurokuData(22), Messages.idb)

                Me.Text回転角度.Text = SharedState.HooiKaiten
                ' TatamiMai 0..13 each select one Radio帖数 option in the order listed; other values
                ' leave none checked.
                If SharedState.TatamiMai = 0 Then Me.Radio帖数直.Checked = True
                If SharedState.TatamiMai = 1 Then Me.Radio帖数05.Checked = True
                If SharedState.TatamiMai = 2 Then Me.Radio帖数1v.Checked = True
                If SharedState.TatamiMai = 3 Then Me.Radio帖数1h.Checked = True
                If SharedState.TatamiMai = 4 Then Me.Radio帖数2.Checked = True
                If SharedState.TatamiMai = 5 Then Me.Radio帖数3v.Checked = True
                If SharedState.TatamiMai = 6 Then Me.Radio帖数3h.Checked = True
                If SharedState.TatamiMai = 7 Then Me.Radio帖数45.Checked = True
                If SharedState.TatamiMai = 8 Then Me.Radio帖数6v.Checked = True
                If SharedState.TatamiMai = 9 Then Me.Radio帖数6h.Checked = True
                If SharedState.TatamiMai = 10 Then Me.Radio帖数8.Checked = True
                If SharedState.TatamiMai = 11 Then Me.Radio帖数10v.Checked = True
                If SharedState.TatamiMai = 12 Then Me.Radio帖数10h.Checked = True
                If SharedState.TatamiMai = 13 Then Me.Radio帖数125.Checked = True

                ' Diagonal inputs, Button3, Button6, Button7 and Label4 are disabled only in this
                ' WorkStyle 35 path of mode 0.
                Me.Text斜め軸長.Enabled = False
                Me.Text斜め軸増減.Enabled = False

                Me.Button7.Enabled = False
                Me.Label4.Enabled = False
                Me.Button3.Enabled = False
                Me.Button6.Enabled = False
            End If
            ' Same code-to-radio map as in the mode-1 layout above.
            If SharedState.Kijunten = TypeKijunten.LeftUpper Then Me.RadioBaseLu.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftCenter Then Me.RadioBaseLm.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftDown Then Me.RadioBaseLd.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterUpper Then Me.RadioBaseCu.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterCenter Then Me.RadioBaseCm.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterDown Then Me.RadioBaseCd.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightUpper Then Me.RadioBaseRu.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightCenter Then Me.RadioBaseRm.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightDown Then Me.RadioBaseRd.Checked = True
            Exit Sub

        ElseIf SharedState.WorkSentakuSyile = 2 And SharedState.WorkStyle = 6 Then
            If SharedState.KoFormSettei(5, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(5, 0)
            End If
            If SharedState.KoFormSettei(5, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(5, 1)
            End If

            ' Axis-name layout: only Group通芯名 and the two buttons are arranged, in a 291 by 159
            ' window, with the title taken from Messages.kzr.
            Me.Text = Messages.kzr
            Me.Group通芯名.Visible = True
            Me.Group通芯名.Top = 6
            Me.Group通芯名.Left = 6

            Me.Width = 291
            Me.Height = 159

            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(5, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(5, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30
            End If
            ' Both buttons share Top 97, below Group通芯名 at Top 6.
            Me.Button設定.Left = 26
            Me.Button設定.Top = 97
            Me.Button終了.Left = 149
            Me.Button終了.Top = 97


        ElseIf SharedState.WorkSentakuSyile = 3 Then
            ' Mode 3 uses KoFormSettei row 2. Its groups and the CadData columns it reads differ
            ' from every other mode.
            If SharedState.KoFormSettei(2, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(2, 0)
            End If
            If SharedState.KoFormSettei(2, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(2, 1)
            End If

            ' Group基準座標 goes top-left, Group垂腰壁 under it, and Group独立柱 to the right at Left 244.
            Me.Group基準座標.Left = 6
            Me.Group基準座標.Top = 6
            Me.Group垂腰壁.Left = 6
            Me.Group垂腰壁.Top = 101
            Me.Group独立柱.Left = 244
            Me.Group独立柱.Top = 6

            Me.Group独立柱.Visible = True
            Me.Group垂腰壁.Visible = True
            Me.Group基準座標.Visible = True
            Me.Group垂腰壁X.Visible = True
            Me.Group垂腰壁Y.Visible = True
            ' The coordinate group is retitled from Messages.kzs in this mode only.
            Me.Group基準座標.Text = Messages.kzs
            Me.Button計算.Visible = True
            ' Places the button's right edge 20 pixels past the group's right edge: group Left 6,
            ' group Width 230 and button width 75 give 181.
            Me.Button計算.Left = Me.Group基準座標.Left + Me.Group基準座標.Width - Me.Button計算.Width + 20

            ' Both TaiShindan cases use width 510. Values other than 1 add 25 pixels of height and
            ' show Group劣化程度, which moves the buttons from Top 281 to 306.
            If SharedState.TaiShindan = 1 Then
                Me.Width = 510
                Me.Height = 350
                If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
               SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
               Me.Left < 0 Or Me.Top < 0 Then
                    SharedState.KoFormSettei(2, 0) = 0
                    Me.Left = My.Forms.maincad.Left + 30
                    SharedState.KoFormSettei(2, 1) = 0
                    Me.Top = My.Forms.maincad.Top + 30
                End If
                Me.Button設定.Left = 6
                Me.Button設定.Top = 281
                Me.Button終了.Left = 120
                Me.Button終了.Top = 281
                ' TaiShindanKOHO 1 or 3 disables Group独立柱, forces the third X and Y options and
                ' disables the first two.
                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    Me.Group独立柱.Enabled = False
                    Me.Radio垂腰壁X1.Enabled = False
                    Me.Radio垂腰壁X2.Enabled = False
                    Me.Radio垂腰壁X3.Checked = True
                    Me.Radio垂腰壁Y1.Enabled = False
                    Me.Radio垂腰壁Y2.Enabled = False
                    Me.Radio垂腰壁Y3.Checked = True
                Else
                    ' Only the TaiShindan 1 path enables Group独立柱 for other TaiShindanKOHO values.
                    ' The other path leaves it as designed.
                    Me.Group独立柱.Enabled = True
                End If

            Else
                Me.Width = 510
                Me.Height = 375
                If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
               SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
               Me.Left < 0 Or Me.Top < 0 Then
                    SharedState.KoFormSettei(2, 0) = 0
                    Me.Left = My.Forms.maincad.Left + 30
                    SharedState.KoFormSettei(2, 1) = 0
                    Me.Top = My.Forms.maincad.Top + 30
                End If
                Me.Group劣化程度.Left = 6
                ' Group劣化程度 sits at Top 217, between Group垂腰壁 at 101 and the buttons at 306.
                Me.Group劣化程度.Top = 217

                Me.Group劣化程度.Visible = True
                Me.Button設定.Left = 6
                Me.Button設定.Top = 306
                Me.Button終了.Left = 120
                Me.Button終了.Top = 306

                If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                    Me.Group独立柱.Enabled = False
                    Me.Radio垂腰壁X1.Enabled = False
                    Me.Radio垂腰壁X2.Enabled = False
                    Me.Radio垂腰壁X3.Checked = True
                    Me.Radio垂腰壁Y1.Enabled = False
                    Me.Radio垂腰壁Y2.Enabled = False
                    Me.Radio垂腰壁Y3.Checked = True
                End If

            End If

            ' Only the first coordinate pair is kept here; the second X and Y are stored as zero.
            _firstRowValues(0) = SharedState.WWCoordX1
            _firstRowValues(1) = 0
            _firstRowValues(2) = SharedState.WWCoordY1
            _firstRowValues(3) = 0
            ' The base boxes show only the first endpoint, formatted with Messages.idb.
            Me.TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb)
            Me.TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb)

            ' CadData column 9 is 1-based here too: stored 1..6 select Radio柱小径1..6.
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 0 Then Me.Radio柱小径1.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 1 Then Me.Radio柱小径2.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 2 Then Me.Radio柱小径3.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 3 Then Me.Radio柱小径4.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 4 Then Me.Radio柱小径5.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1) = 5 Then Me.Radio柱小径6.Checked = True
            ' Material from column 10 (1..3) is set only when TaiShindan is 2. Otherwise GroupBox9
            ' is disabled and all three radios are cleared.
            If SharedState.TaiShindan = 2 Then
                If (Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1) = 0 Then Me.Radio柱材質1.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1) = 1 Then Me.Radio柱材質2.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1) = 2 Then Me.Radio柱材質3.Checked = True
            Else
                Me.GroupBox9.Enabled = False
                Me.Radio柱材質1.Checked = False
                Me.Radio柱材質2.Checked = False
                Me.Radio柱材質3.Checked = False
            End If

            ' Column 15 must be read before the thickness and length checks below, which test
            ' Radio垂腰壁X3.Checked. Codes: 1 gives X1, 2 gives X2, 0 gives X3.
            If (Val(SharedState.CadData(SharedState.WWorkLine, 15))) = 1 Then Me.Radio垂腰壁X1.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 15))) = 2 Then Me.Radio垂腰壁X2.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 15))) = 0 Then Me.Radio垂腰壁X3.Checked = True
            ' Code 0 in column 17 disables all six thickness radios, and DropWallXGroup then stays
            ' enabled only if an option other than X3 is checked. Codes 1..6 select
            ' Radio垂壁厚X1..X6.
            If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 0 Then
                Me.Radio垂壁厚X1.Enabled = False
                Me.Radio垂壁厚X2.Enabled = False
                Me.Radio垂壁厚X3.Enabled = False
                Me.Radio垂壁厚X4.Enabled = False
                Me.Radio垂壁厚X5.Enabled = False
                Me.Radio垂壁厚X6.Enabled = False
                If Me.Radio垂腰壁X3.Checked Then
                    Me.DropWallXGroup.Enabled = False
                Else
                    Me.DropWallXGroup.Enabled = True
                End If
            Else
                ' Any nonzero code enables DropWallXGroup. A code above 6 enables it without
                ' checking any thickness radio.
                Me.DropWallXGroup.Enabled = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 1 Then Me.Radio垂壁厚X1.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 2 Then Me.Radio垂壁厚X2.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 3 Then Me.Radio垂壁厚X3.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 4 Then Me.Radio垂壁厚X4.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 5 Then Me.Radio垂壁厚X5.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 17))) = 6 Then Me.Radio垂壁厚X6.Checked = True
            End If

            ' Same rule for column 16 with the two length radios.
            If (Val(SharedState.CadData(SharedState.WWorkLine, 16))) = 0 Then
                Me.Radio垂壁LX1.Enabled = False
                Me.Radio垂壁LX2.Enabled = False
                If Me.Radio垂腰壁X3.Checked Then
                    Me.DropWallXLGroup.Enabled = False
                Else
                    Me.DropWallXLGroup.Enabled = True
                End If
            Else
                ' Codes other than 0, 1 and 2 enable DropWallXLGroup with no length radio checked.
                Me.DropWallXLGroup.Enabled = True

                If (Val(SharedState.CadData(SharedState.WWorkLine, 16))) = 1 Then Me.Radio垂壁LX1.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 16))) = 2 Then Me.Radio垂壁LX2.Checked = True
            End If

            ' Y mirrors X with columns 22 (kind), 24 (thickness) and 23 (length).
            If (Val(SharedState.CadData(SharedState.WWorkLine, 22))) = 1 Then Me.Radio垂腰壁Y1.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 22))) = 2 Then Me.Radio垂腰壁Y2.Checked = True
            If (Val(SharedState.CadData(SharedState.WWorkLine, 22))) = 0 Then Me.Radio垂腰壁Y3.Checked = True

            If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 0 Then
                Me.Radio垂壁厚Y1.Enabled = False
                Me.Radio垂壁厚Y2.Enabled = False
                Me.Radio垂壁厚Y3.Enabled = False
                Me.Radio垂壁厚Y4.Enabled = False
                Me.Radio垂壁厚Y5.Enabled = False
                Me.Radio垂壁厚Y6.Enabled = False
                If Me.Radio垂腰壁Y3.Checked Then
                    Me.DropWallYGroup.Enabled = False
                Else
                    Me.DropWallYGroup.Enabled = True
                End If
            Else
                ' As for X, a code above 6 enables the Y thickness group with no radio checked.
                Me.DropWallYGroup.Enabled = True

                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 1 Then Me.Radio垂壁厚Y1.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 2 Then Me.Radio垂壁厚Y2.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 3 Then Me.Radio垂壁厚Y3.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 4 Then Me.Radio垂壁厚Y4.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 5 Then Me.Radio垂壁厚Y5.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 24))) = 6 Then Me.Radio垂壁厚Y6.Checked = True
            End If

            If (Val(SharedState.CadData(SharedState.WWorkLine, 23))) = 0 Then
                Me.Radio垂壁LY1.Enabled = False
                Me.Radio垂壁LY2.Enabled = False
                If Me.Radio垂腰壁Y3.Checked Then
                    Me.DropWallYLGroup.Enabled = False
                Else
                    Me.DropWallYLGroup.Enabled = True
                End If
            Else
                ' Codes other than 0, 1 and 2 enable the Y length group with no radio checked.
                Me.DropWallYLGroup.Enabled = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 23))) = 1 Then Me.Radio垂壁LY1.Checked = True
                If (Val(SharedState.CadData(SharedState.WWorkLine, 23))) = 2 Then Me.Radio垂壁LY2.Checked = True
            End If

            ' Gives Group基準座標 the initial focus.
            Me.Group基準座標.Select()


        ElseIf SharedState.WorkSentakuSyile = 4 Then
            ' Mode 4 uses KoFormSettei row 3 and a 363 by 250 window. It shows only the
            ' base-point, size and coordinate groups, with the inputs limited by the line's
            ' orientation.
            If SharedState.KoFormSettei(3, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(3, 0)
            End If
            If SharedState.KoFormSettei(3, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(3, 1)
            End If

            Me.Width = 363
            Me.Height = 250
            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(3, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(3, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30
            End If
            Me.Button設定.Left = 56
            Me.Button設定.Top = 186
            Me.Button終了.Left = 190
            Me.Button終了.Top = 186

            Me.Group基準点.Visible = True
            Me.Group大きさ.Visible = True
            Me.Group基準座標.Visible = True

            Me.Button計算.Visible = True
            ' As in the general mode-1 layout, all nine base-point radios are hidden first, and
            ' the line's orientation decides which three return.
            Me.RadioBaseLu.Visible = False
            Me.RadioBaseLm.Visible = False
            Me.RadioBaseLd.Visible = False
            Me.RadioBaseCu.Visible = False
            Me.RadioBaseCm.Visible = False
            Me.RadioBaseCd.Visible = False
            Me.RadioBaseRu.Visible = False
            Me.RadioBaseRm.Visible = False
            Me.RadioBaseRd.Visible = False
            ' Diagonal inputs, Button3, Button6, Button7 and Label4 are disabled for every
            ' orientation in this mode.
            Me.Text斜め軸長.Enabled = False
            Me.Text斜め軸増減.Enabled = False
            Me.Button3.Enabled = False
            Me.Button6.Enabled = False

            Me.Button7.Enabled = False
            Me.Label4.Enabled = False
            ' A vertical element accepts only the Y length and Y change; a horizontal one only X.
            ' Both change fields are reset to Messages.idb. A diagonal matches neither branch, so
            ' no base-point radio is shown and the enable states stay as designed.
            If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                Me.RadioBaseCu.Visible = True
                Me.RadioBaseCm.Visible = True
                Me.RadioBaseCd.Visible = True
                Me.TextXDirectionLength.Enabled = False
                Me.TextYDirectionLength.Enabled = True
                Me.TextXDirectionChange.Enabled = False
                Me.TextXDirectionChange.Text = Messages.idb
                Me.TextYDirectionChange.Enabled = True
                Me.TextYDirectionChange.Text = Messages.idb
                Me.Button1.Enabled = False
                Me.Button4.Enabled = False
                Me.Button2.Enabled = True
                Me.Button5.Enabled = True

                ' For example, an incoming Kijunten of 0 becomes 1, so Cu is checked below instead
                ' of Cm. The changed code stays in shared state.
                If SharedState.Kijunten <> TypeKijunten.CenterUpper And SharedState.Kijunten <> TypeKijunten.CenterDown Then SharedState.Kijunten = TypeKijunten.CenterUpper
            ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                Me.RadioBaseLm.Visible = True
                Me.RadioBaseCm.Visible = True
                Me.RadioBaseRm.Visible = True
                Me.TextXDirectionLength.Enabled = True
                Me.TextYDirectionLength.Enabled = False
                Me.TextXDirectionChange.Enabled = True
                Me.TextXDirectionChange.Text = Messages.idb
                Me.TextYDirectionChange.Enabled = False
                Me.TextYDirectionChange.Text = Messages.idb
                Me.Button1.Enabled = True
                Me.Button4.Enabled = True
                Me.Button2.Enabled = False
                Me.Button5.Enabled = False

                ' For example, an incoming 6 on a horizontal line becomes 3 and checks Lm.
                If SharedState.Kijunten <> TypeKijunten.LeftCenter And SharedState.Kijunten <> TypeKijunten.RightCenter Then SharedState.Kijunten = TypeKijunten.LeftCenter
            End If
            ' All nine codes are mapped here, unlike the four that the general mode-1 layout maps.
            If SharedState.Kijunten = TypeKijunten.LeftUpper Then Me.RadioBaseLu.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftCenter Then Me.RadioBaseLm.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftDown Then Me.RadioBaseLd.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterUpper Then Me.RadioBaseCu.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterCenter Then Me.RadioBaseCm.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterDown Then Me.RadioBaseCd.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightUpper Then Me.RadioBaseRu.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightCenter Then Me.RadioBaseRm.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightDown Then Me.RadioBaseRd.Checked = True

            ' Both endpoints are kept, unlike the layout for mode 3.
            _firstRowValues(0) = SharedState.WWCoordX1
            _firstRowValues(1) = SharedState.WWCoordX2
            _firstRowValues(2) = SharedState.WWCoordY1
            _firstRowValues(3) = SharedState.WWCoordY2
            Exit Sub

        ElseIf SharedState.WorkSentakuSyile = 6 Then
            If SharedState.KoFormSettei(4, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(4, 0)
            End If
            If SharedState.KoFormSettei(4, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(4, 1)
            End If

            Me.Group基準点.Visible = True
            Me.Group大きさ.Visible = True
            Me.Group基準座標.Visible = True

            Me.Button計算.Visible = True
            ' Mode 6 puts Group物置高 at (6, 97), the spot that mode 0 gives Group部屋名.
            Me.Group物置高.Visible = True
            Me.Group物置高.Left = 6
            Me.Group物置高.Top = 97

            Me.Text斜め軸長.Enabled = False
            Me.Text斜め軸増減.Enabled = False
            Me.Button3.Enabled = False
            Me.Button6.Enabled = False

            Me.Button7.Enabled = False
            Me.Label4.Enabled = False
            If SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                ' With KaitenChk set, the four values are zeroed instead of taken from the
                ' endpoints. RefreshOverlay runs after they are set.
                If SharedState.KaitenChk = True Then
                    _firstRowValues(0) = 0 : _firstRowValues(1) = 0 : _firstRowValues(2) = 0 : _firstRowValues(3) = 0
                Else
                    _firstRowValues(0) = SharedState.WWCoordX1 : _firstRowValues(1) = SharedState.WWCoordX2 : _firstRowValues(2) = SharedState.WWCoordY1 : _firstRowValues(3) = SharedState.WWCoordY2
                End If

                Call RefreshOverlay()
                ' The room name is filled from Situmei only for styles other than 35. The
                ' WorkStyle 35 branch below blanks it.
                Me.Combo部屋名.Text = SharedState.Situmei

                ' Styles other than 35 get 363 by 255. Style 35 gets 416 by 300, the same width
                ' that mode 0 uses to fit Group帖数 at Left 354.
                Me.Width = 363
                Me.Height = 255
            Else
                Me.Width = 416
                Me.Height = 300
            End If

            ' Runs after either WorkStyle sizing, so it tests the final size.
            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(4, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(4, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30
            End If

            If SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                Me.Button設定.Left = 56
                Me.Button設定.Top = 186
                Me.Button終了.Left = 190
                Me.Button終了.Top = 186
            Else
                Me.Button設定.Left = 56
                Me.Button設定.Top = 231
                Me.Button終了.Left = 190
                Me.Button終了.Top = 231
                ' Group回転 sits at Top 184, and the buttons move down to 231 below it.
                Me.Group回転.Visible = True
                Me.Group回転.Left = 6
                Me.Group回転.Top = 184
                Me.Group帖数.Visible = True
                Me.Group帖数.Left = 354
                Me.Group帖数.Top = 6
                ' HooiKaiten is shown unformatted, as in the other WorkStyle 35 paths.
                Me.Text回転角度.Text = SharedState.HooiKaiten
                Me.Text = Messages.kzt
                Me.Button設定.Text = Messages.kzo
                Me.Group基準座標.Text = Messages.kzp
                Me.Combo部屋名.Text = ""
                SharedState.WWCoordX1 = 0
                SharedState.WWCoordX2 = 0
                SharedState.WWCoordY1 = 0
                SharedState.WWCoordY2 = 0
                Me.TextXCoordOffset.Visible = False
                Me.TextYCoordOffset.Visible = False
                ' Lengths come from SutiNyurokuData 10 and 11 in this mode, against 7 and 8 in the
                ' style-35 path of mode 0.
                Me.TextXDirectionLength.Text = Format(SharedState.SutiNyurokuData(10), Messages.idb)
                Me.TextYDirectionLength.Text = Format(SharedState.SutiNyurokuData(11), Messages.idb)
                Me.TextXDirectionChange.Text = Format(SharedState.SutiNyurokuData(21), Messages.idb)
                Me.TextYDirectionChange.Text = Format(SharedState.SutiNyurokuData(22), Messages.idb)
                ' Same TatamiMai-to-radio order as the style-35 path of mode 0. Values outside
                ' 0..13 leave every option unchecked.
                If SharedState.TatamiMai = 0 Then Me.Radio帖数直.Checked = True
                If SharedState.TatamiMai = 1 Then Me.Radio帖数05.Checked = True
                If SharedState.TatamiMai = 2 Then Me.Radio帖数1v.Checked = True
                If SharedState.TatamiMai = 3 Then Me.Radio帖数1h.Checked = True
                If SharedState.TatamiMai = 4 Then Me.Radio帖数2.Checked = True
                If SharedState.TatamiMai = 5 Then Me.Radio帖数3v.Checked = True
                If SharedState.TatamiMai = 6 Then Me.Radio帖数3h.Checked = True
                If SharedState.TatamiMai = 7 Then Me.Radio帖数45.Checked = True
                If SharedState.TatamiMai = 8 Then Me.Radio帖数6v.Checked = True
                If SharedState.TatamiMai = 9 Then Me.Radio帖数6h.Checked = True
                If SharedState.TatamiMai = 10 Then Me.Radio帖数8.Checked = True
                If SharedState.TatamiMai = 11 Then Me.Radio帖数10v.Checked = True
                If SharedState.TatamiMai = 12 Then Me.Radio帖数10h.Checked = True
                If SharedState.TatamiMai = 13 Then Me.Radio帖数125.Checked = True

                If SharedState.Kijunten = TypeKijunten.LeftUpper Then Me.RadioBaseLu.Checked = True
                If SharedState.Kijunten = TypeKijunten.LeftCenter Then Me.RadioBaseLm.Checked = True
                If SharedState.Kijunten = TypeKijunten.LeftDown Then Me.RadioBaseLd.Checked = True
                If SharedState.Kijunten = TypeKijunten.CenterUpper Then Me.RadioBaseCu.Checked = True
                If SharedState.Kijunten = TypeKijunten.CenterCenter Then Me.RadioBaseCm.Checked = True
                If SharedState.Kijunten = TypeKijunten.CenterDown Then Me.RadioBaseCd.Checked = True
                If SharedState.Kijunten = TypeKijunten.RightUpper Then Me.RadioBaseRu.Checked = True
                If SharedState.Kijunten = TypeKijunten.RightCenter Then Me.RadioBaseRm.Checked = True
                If SharedState.Kijunten = TypeKijunten.RightDown Then Me.RadioBaseRd.Checked = True

            End If
            ' Runs for both WorkStyle paths, repeating the selection already made inside the
            ' WorkStyle 35 branch.
            If SharedState.Kijunten = TypeKijunten.LeftUpper Then Me.RadioBaseLu.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftCenter Then Me.RadioBaseLm.Checked = True
            If SharedState.Kijunten = TypeKijunten.LeftDown Then Me.RadioBaseLd.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterUpper Then Me.RadioBaseCu.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterCenter Then Me.RadioBaseCm.Checked = True
            If SharedState.Kijunten = TypeKijunten.CenterDown Then Me.RadioBaseCd.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightUpper Then Me.RadioBaseRu.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightCenter Then Me.RadioBaseRm.Checked = True
            If SharedState.Kijunten = TypeKijunten.RightDown Then Me.RadioBaseRd.Checked = True

            ' Shown values are KoyaTakasa times 1000: 2.4 shows as 2400. Zero shows the
            ' Messages.kzu text instead of a number. MaxKoyaTakasa is read per Kaisu and scaled
            ' the same way.
            If SharedState.KoyaTakasa = 0 Then
                Me.Text物置高.Text = Messages.kzu
            Else
                Me.Text物置高.Text = Format(SharedState.KoyaTakasa * 1000, Messages.idb)
            End If
            ' For example, Kaisu 2 reads MaxKoyaTakasa(2), and a value of 1.4 shows as 1400.
            Me.Label物置最大高.Text = Format(SharedState.MaxKoyaTakasa(SharedState.Kaisu) * 1000, Messages.idb)


        ElseIf SharedState.WorkSentakuSyile = 11 Then

            ' Mode 11 uses KoFormSettei row 6. Its radios and area labels are filled from the
            ' selected CadData row before the window is sized.
            If SharedState.KoFormSettei(6, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(6, 0)
            End If
            If SharedState.KoFormSettei(6, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(6, 1)
            End If


            ' Type 12 disables both groups and blanks the area labels. The radios are set only for
            ' type 13; any other type leaves them as designed.
            If SharedState.CadData(SharedState.WWorkLine, 0) = 12 Then
                Me.Group水平構面.Enabled = False
                Me.Group火打梁.Enabled = False
                Me.Label火打面積.Text = ""
                Me.Label火打面積1.Text = ""
                Me.Label火打面積2.Text = ""
            ElseIf SharedState.CadData(SharedState.WWorkLine, 0) = 13 Then
                ' Values below 17, and 26, mean Radio火打無. 17..25 select Radio火打19..27, two above
                ' the stored value; for example, 20 gives Radio火打22.
                If Val(SharedState.CadData(SharedState.WWorkLine, 12)) < 17 Then
                    Me.Radio火打無.Checked = True

                Else
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 17 Then Me.Radio火打19.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 18 Then Me.Radio火打20.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 19 Then Me.Radio火打21.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 20 Then Me.Radio火打22.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 21 Then Me.Radio火打23.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 22 Then Me.Radio火打24.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 23 Then Me.Radio火打25.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 24 Then Me.Radio火打26.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 25 Then Me.Radio火打27.Checked = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 26 Then Me.Radio火打無.Checked = True

                End If

                ' 1..18 select Radio面材1..18, 19 selects Radio面材0, and 20..24 select Radio面材31..35.
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 1 Then Me.Radio面材1.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 2 Then Me.Radio面材2.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 3 Then Me.Radio面材3.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 4 Then Me.Radio面材4.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 5 Then Me.Radio面材5.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 6 Then Me.Radio面材6.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 7 Then Me.Radio面材7.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 8 Then Me.Radio面材8.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 9 Then Me.Radio面材9.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 10 Then Me.Radio面材10.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 11 Then Me.Radio面材11.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 12 Then Me.Radio面材12.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 13 Then Me.Radio面材13.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 14 Then Me.Radio面材14.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 15 Then Me.Radio面材15.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 16 Then Me.Radio面材16.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 17 Then Me.Radio面材17.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 18 Then Me.Radio面材18.Checked = True

                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 19 Then Me.Radio面材0.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 20 Then Me.Radio面材31.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 21 Then Me.Radio面材32.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 22 Then Me.Radio面材33.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 23 Then Me.Radio面材34.Checked = True
                If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 24 Then Me.Radio面材35.Checked = True

                ' The division uses the label text as formatted with Messages.ieo, not the raw
                ' CadData value. For example, 12.346 shows 12.35, and over HiutiSeinoMCount 5 that
                ' shows 2.47. A count of zero blanks the result instead of dividing.
                Me.Label火打面積.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 11)), Messages.ieo)
                ' The count goes into the label as it is, without Format.
                Me.Label火打面積1.Text = SharedState.HiutiSeinoMCount
                If SharedState.HiutiSeinoMCount = 0 Then
                    Me.Label火打面積2.Text = ""
                Else
                    Me.Label火打面積2.Text = Format(Val(Me.Label火打面積.Text) / SharedState.HiutiSeinoMCount, Messages.ieo)
                End If

            End If
            ' Remembers the CadData row index that was loaded.
            _itemThree = SharedState.WWorkLine

            ' The size and the screen test come after the CadData row is read. A reset zeroes
            ' KoFormSettei row 6.
            Me.Width = 270
            Me.Height = 245
            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(6, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(6, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If

            Me.Button設定.Left = 20
            Me.Button設定.Top = 177
            Me.Button終了.Left = 135
            Me.Button終了.Top = 177

            ' Group水平構面 on the left and Group火打梁 at Left 167 share Top 6.
            Me.Group水平構面.Visible = True
            Me.Group水平構面.Left = 6
            Me.Group水平構面.Top = 6
            Me.Group火打梁.Visible = True
            Me.Group火打梁.Left = 167
            Me.Group火打梁.Top = 6

            ' Tooltips for the fixed options come from Messages entries. Radio面材6 and Radio面材7
            ' both get Messages.lab.
            Me.ToolTip1.SetToolTip(Me.Radio面材0, Messages.kzv)

            Me.ToolTip1.SetToolTip(Me.Radio面材1, Messages.kzw)
            Me.ToolTip1.SetToolTip(Me.Radio面材2, Messages.kzx)
            Me.ToolTip1.SetToolTip(Me.Radio面材3, Messages.kzy)
            Me.ToolTip1.SetToolTip(Me.Radio面材4, Messages.kzz)
            Me.ToolTip1.SetToolTip(Me.Radio面材5, Messages.laa)
            Me.ToolTip1.SetToolTip(Me.Radio面材6, Messages.lab)
            Me.ToolTip1.SetToolTip(Me.Radio面材7, Messages.lab)
            Me.ToolTip1.SetToolTip(Me.Radio面材8, Messages.lac)
            Me.ToolTip1.SetToolTip(Me.Radio面材9, Messages.lad)

            Me.ToolTip1.SetToolTip(Me.Radio面材10, Messages.lae)
            Me.ToolTip1.SetToolTip(Me.Radio面材11, Messages.laf)
            Me.ToolTip1.SetToolTip(Me.Radio面材12, Messages.lag)
            Me.ToolTip1.SetToolTip(Me.Radio面材13, Messages.lah)
            Me.ToolTip1.SetToolTip(Me.Radio面材14, Messages.lai)

            Me.ToolTip1.SetToolTip(Me.Radio面材15, Messages.laj)
            Me.ToolTip1.SetToolTip(Me.Radio面材16, Messages.lak)
            Me.ToolTip1.SetToolTip(Me.Radio面材17, Messages.lal)
            Me.ToolTip1.SetToolTip(Me.Radio面材18, Messages.lam)
            Me.ToolTip1.SetToolTip(Me.Radio火打19, Messages.lan)

            Me.ToolTip1.SetToolTip(Me.Radio火打20, Messages.lao)
            Me.ToolTip1.SetToolTip(Me.Radio火打21, Messages.lap)
            Me.ToolTip1.SetToolTip(Me.Radio火打22, Messages.laq)
            Me.ToolTip1.SetToolTip(Me.Radio火打23, Messages.lar)
            Me.ToolTip1.SetToolTip(Me.Radio火打24, Messages.las)

            Me.ToolTip1.SetToolTip(Me.Radio火打25, Messages.lat)
            Me.ToolTip1.SetToolTip(Me.Radio火打26, Messages.lau)
            Me.ToolTip1.SetToolTip(Me.Radio火打27, Messages.lav)
            ' TokuYukaSiyo slot i (text in column 0, value in column 1) backs Radio面材31+i. An
            ' empty text or a value that Val reads as zero disables the radio and clears its
            ' tooltip. Otherwise the tooltip joins the text, two message strings and the formatted
            ' value.
            If SharedState.TokuYukaSiyo(0, 0) = "" Or Val(SharedState.TokuYukaSiyo(0, 1)) = 0 Then
                Me.Radio面材31.Enabled = False
                Me.ToolTip1.SetToolTip(Me.Radio面材31, "")
            Else
                ' For example, slot text "A" and value 1.5 give "A", then Messages.imb and
                ' Messages.law, then 1.5 formatted with Messages.ieo.
                Me.ToolTip1.SetToolTip(Me.Radio面材31, SharedState.TokuYukaSiyo(0, 0) & Messages.imb & Messages.law & _
                Format(SharedState.TokuYukaSiyo(0, 1), Messages.ieo))
            End If
            If SharedState.TokuYukaSiyo(1, 0) = "" Or Val(SharedState.TokuYukaSiyo(1, 1)) = 0 Then
                Me.Radio面材32.Enabled = False
                Me.ToolTip1.SetToolTip(Me.Radio面材32, "")
            Else
                Me.ToolTip1.SetToolTip(Me.Radio面材32, SharedState.TokuYukaSiyo(1, 0) & Messages.imb & Messages.law & _
                Format(SharedState.TokuYukaSiyo(1, 1), Messages.ieo))
            End If
            If SharedState.TokuYukaSiyo(2, 0) = "" Or Val(SharedState.TokuYukaSiyo(2, 1)) = 0 Then
                Me.Radio面材33.Enabled = False
                Me.ToolTip1.SetToolTip(Me.Radio面材33, "")
            Else
                Me.ToolTip1.SetToolTip(Me.Radio面材33, SharedState.TokuYukaSiyo(2, 0) & Messages.imb & Messages.law & _
                Format(SharedState.TokuYukaSiyo(2, 1), Messages.ieo))
            End If
            If SharedState.TokuYukaSiyo(3, 0) = "" Or Val(SharedState.TokuYukaSiyo(3, 1)) = 0 Then
                Me.Radio面材34.Enabled = False
                Me.ToolTip1.SetToolTip(Me.Radio面材34, "")

            Else
                Me.ToolTip1.SetToolTip(Me.Radio面材34, SharedState.TokuYukaSiyo(3, 0) & Messages.imb & Messages.law & _
                Format(SharedState.TokuYukaSiyo(3, 1), Messages.ieo))
            End If
            If SharedState.TokuYukaSiyo(4, 0) = "" Or Val(SharedState.TokuYukaSiyo(4, 1)) = 0 Then
                Me.Radio面材35.Enabled = False
                Me.ToolTip1.SetToolTip(Me.Radio面材35, "")
            Else
                Me.ToolTip1.SetToolTip(Me.Radio面材35, SharedState.TokuYukaSiyo(4, 0) & Messages.imb & Messages.law & _
                Format(SharedState.TokuYukaSiyo(4, 1), Messages.ieo))
            End If

        ElseIf SharedState.WorkSentakuSyile = 12 Then
            If SharedState.KoFormSettei(17, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(17, 0)
            End If
            If SharedState.KoFormSettei(17, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(17, 1)
            End If
            ' 360 by 220, checked against the screen right away. A reset zeroes KoFormSettei row
            ' 17.
            Me.Width = 360
            Me.Height = 220
            If (SharedState.HyojiGamenW < Me.Width + Me.Left Or _
             SharedState.HyojiGamenH < Me.Height + Me.Top) Or _
             Me.Left < 0 Or Me.Top < 0 Then
                SharedState.KoFormSettei(17, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30
                SharedState.KoFormSettei(17, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If

            ' The three groups go to the same spots as the common defaults: Group基準点 at (6, 6),
            ' Group大きさ at (136, 6) and Group基準座標 at (136, 97).
            Me.Group基準点.Visible = True
            ' Hidden again here, although the common setup already hid it.
            Me.Panel1.Visible = False
            Me.Group基準点.Top = 6
            Me.Group基準点.Left = 6
            Me.Button計算.Visible = True
            Me.Group大きさ.Visible = True
            Me.Group大きさ.Top = 6
            Me.Group大きさ.Left = 136
            Me.Group基準座標.Visible = True
            Me.Group基準座標.Top = 97
            Me.Group基準座標.Left = 136
            ' Both buttons stack in the left column at Top 115 and 149, under Group基準点.
            Me.Button設定.Top = 115
            Me.Button設定.Left = 19
            Me.Button終了.Top = 149
            Me.Button終了.Left = 19

        End If
    End Sub

End Class
End Namespace
