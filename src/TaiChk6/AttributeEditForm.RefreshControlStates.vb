Imports System.Drawing.Drawing2D
Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits Form


    ''' <summary>
    ''' Handler for Timer1.Tick, so it runs over and over while the form is open. Each selection
    ''' mode reloads its controls only when the cached selection differs from SharedState:
    ''' _firstRowValues for most modes, _itemThree for mode 11. Between ticks, choices the user has
    ''' made are therefore not overwritten from CadData. The grid-line label and the base-point
    ''' marker at the end are the exceptions and are updated on every tick.
    ''' </summary>
    Private Sub RefreshControlStates(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' Row index for the damper scan in the type-4 wall branch of mode 1. The scan runs from 1
        ' to SharedState.LineCount, so that scan never examines row 0 of CadData.
        Dim Linek As Integer

        ' Collects the grid-line label text in mode 2. Each branch that fills it writes it to
        ' Label通り芯元 straight away. When SinData column 0 is neither 1 nor 2, the label is not
        ' written at all.
        Dim yukaz As String = ""


        ' With nothing selected, the edit groups and the set button are disabled.
        If SharedState.SentakuZumiChk = False Then
            ' This block runs before the mode dispatch below, and the mode blocks do not test
            ' SentakuZumiChk. So mode 1 with a CadData row switches Group基準点, Group大きさ and
            ' Group基準座標 back on in the same tick, even with nothing selected.
            Group基準点.Enabled = False
            Group大きさ.Enabled = False
            Group基準座標.Enabled = False
            Group筋かい方向.Enabled = False
            Group部屋名.Enabled = False
            Group床属性.Enabled = False
            Group物置高.Enabled = False
            Group接合部仕様.Enabled = False
            Group基礎仕様.Enabled = False
            Group劣化程度1.Enabled = False
            Group劣化程度2.Enabled = False
            Group劣化程度3.Enabled = False
            Group劣化程度4.Enabled = False
            Group開口低減.Enabled = False
            Group垂腰壁.Enabled = False
            ' Group壁番号 is not in this list, so with nothing selected it keeps its earlier Enabled
            ' state unless the final Else of the dispatch disables it. No later step in this
            ' handler sets Button設定 True, so it stays disabled for the whole tick.
            Button設定.Enabled = False

        Else

            ' A Kaku3 selection allows only the room name to be edited. The geometry groups are
            ' disabled, and all nine base radios are unchecked, shown and returned to the control
            ' colour so none stays highlighted.
            If SharedState.SentakuKaku3Count > 0 Then
                ' The Kaku3 test comes before the rotated Kaku4 test, so a selection that holds
                ' both kinds takes this branch and loses its geometry editing.
                Group基準点.Enabled = False
                Group壁番号.Enabled = False
                Group大きさ.Enabled = False
                Group基準座標.Enabled = False
                ' Group部屋名 is enabled here and again, with no condition, further down. Room-name
                ' editing is therefore available for every non-empty selection, whichever branch
                ' runs.
                Group部屋名.Enabled = True
                ' Every radio is cleared before it is shown, so no base point looks selected while
                ' the geometry groups are disabled. Nothing in this branch writes
                ' SharedState.Kijunten, so the stored code survives and can be checked again once
                ' a line or area is loaded.
                RadioBaseLu.Checked = False
                RadioBaseLm.Checked = False
                RadioBaseLd.Checked = False
                RadioBaseCu.Checked = False
                RadioBaseCm.Checked = False
                RadioBaseCd.Checked = False
                RadioBaseRu.Checked = False
                RadioBaseRm.Checked = False
                RadioBaseRd.Checked = False
                RadioBaseLu.visible = True
                RadioBaseLm.visible = True
                RadioBaseLd.visible = True
                RadioBaseCu.visible = True
                RadioBaseCm.visible = True
                RadioBaseCd.visible = True
                RadioBaseRu.visible = True
                RadioBaseRm.visible = True
                RadioBaseRd.visible = True
                ' Resetting BackColor removes any colour the centre radio was given earlier:
                ' DarkGray from the line layouts of modes 0 and 1, Gray from mode 12, or light
                ' cyan from the area layout.
                RadioBaseLu.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseLm.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseLd.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseCu.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseCm.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseCd.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseRu.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseRm.BackColor = Color.FromKnownColor(KnownColor.Control)
                RadioBaseRd.BackColor = Color.FromKnownColor(KnownColor.Control)
                ' Only the diagonal change box is blanked here. The X and Y change boxes keep
                ' whatever text the previous selection left in them.
                Text斜め軸増減.Text = ""
            ElseIf SharedState.SentakuKaku3Count > 0 Or (SharedState.SentakuKaku4Count > 0 And SharedState.KaitenChk = True) Then
            Else
                ' Reached when there is no Kaku3 selection and the selection is not a Kaku4
                ' selection with KaitenChk True. In that rotated case the geometry groups keep
                ' their previous state.
                Group基準点.Enabled = True
                ' These enables run on every tick that has a selection. A rotated Kaku4 selection
                ' takes the empty ElseIf instead of this Else. Groups that mode 0 or mode 6
                ' disabled when loading a rotated selection are therefore not switched back on by
                ' the next tick.
                Group壁番号.Enabled = True
                Group大きさ.Enabled = True
                Group基準座標.Enabled = True
                ' The room-name combo box gets the window colour only through this branch. A Kaku3
                ' selection or a rotated Kaku4 selection leaves its BackColor as it was.
                Combo部屋名.BackColor = Color.FromKnownColor(KnownColor.Window)
            End If

            ' Group床属性 is enabled only when Kaisu is 2 or more; otherwise it keeps its prior
            ' Enabled state.
            If SharedState.Kaisu >= 2 Then
                Group床属性.Enabled = True
            End If
            ' These groups are enabled for any selection, whichever branch ran above.
            Group物置高.Enabled = True
            Group部屋名.Enabled = True

            Group接合部仕様.Enabled = True

            Group基礎仕様.Enabled = True

            ' All four degradation groups are enabled for any selection, whatever TaiShindan is.
            ' Whether they are visible is decided only in the wall and line branches of mode 1.
            Group劣化程度1.Enabled = True
            Group劣化程度2.Enabled = True
            Group劣化程度3.Enabled = True
            Group劣化程度4.Enabled = True

            ' Group開口低減 is enabled for every selection. Its visibility in mode 1 follows
            ' TaiShindanKOHO for walls, and it is hidden for lines.
            Group開口低減.Enabled = True
            Group垂腰壁.Enabled = True
            ' This enable happens before the mode dispatch. The final Else of the dispatch can
            ' still set Button設定 False in the same tick, and that later value is the one left in
            ' place.
            Button設定.Enabled = True
        End If

        ' Mode 1 with a CadData row, either a type-4 wall or a type-1 line. Mode 1 with WWorkLine
        ' 0 falls through to the final Else, which disables the edit groups.
        If SharedState.WWorkLine <> 0 And SharedState.WorkSentakuSyile = 1 Then
            ' In mode 1 with a CadData row, these three enables override the first block on every
            ' tick. The base-point, size and base-coordinate groups therefore stay usable even
            ' when SentakuZumiChk is False or a Kaku3 selection disabled them above.
            Group基準点.Enabled = True
            Group大きさ.Enabled = True
            Group基準座標.Enabled = True
            ' Reloads only when an endpoint differs from the cached selection. Modes 0, 1, 4, 6
            ' and 12 share this cache, and mode 3 shares part of it. Switching mode onto a
            ' selection with the same four coordinates therefore does not trigger a reload.
            If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then
                ' The cache is written before anything is loaded. If a later step in this branch
                ' throws, the same selection is not loaded again on the next tick; it reloads only
                ' once one of the four coordinates changes.
                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(1) = SharedState.WWCoordX2
                _firstRowValues(2) = SharedState.WWCoordY1
                _firstRowValues(3) = SharedState.WWCoordY2

                ' RefreshOverlay is called once per change of selection. It runs after the cache
                ' update and before the radios and boxes are rebuilt, and ticks with an unchanged
                ' selection skip it.
                RefreshOverlay()


                ' Column 0 of a CadData row holds its type code. Only codes 4 and 1 change the
                ' visibility of the wall-number group and ListBox7 here; any other code leaves
                ' both as the previous selection set them.
                If SharedState.CadData(SharedState.WWorkLine, 0) = 4 Then
                    Group壁番号.Visible = True
                    ' ListBox7 is shown and hidden together with the wall-number group: shown for
                    ' a type-4 wall and hidden for a type-1 line.
                    ListBox7.Visible = True
                ElseIf SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then
                    Group壁番号.Visible = False
                    ' Group筋かい方向 is hidden for a type-1 line. The type-4 branch further down does
                    ' not set its Visible; for walls it only changes Enabled, from _flagFour.
                    Group筋かい方向.Visible = False

                    ListBox7.Visible = False
                End If
                ' All nine base radios are hidden first, and only the three that fit this line are
                ' shown below. The centre stays visible but disabled and dark grey, so it can be
                ' seen but not picked.
                RadioBaseLu.visible = False
                RadioBaseLm.visible = False
                RadioBaseLd.visible = False
                RadioBaseCu.visible = False
                RadioBaseCm.visible = False
                RadioBaseCd.visible = False
                RadioBaseRu.visible = False
                RadioBaseRm.visible = False
                RadioBaseRd.visible = False
                ' The centre radio is disabled and painted on every line reload. The area layout
                ' in mode 0 enables it again, and the Kaku3 branch at the top resets its colour.
                RadioBaseCm.Enabled = False
                RadioBaseCm.BackColor = Color.DarkGray
                ' X1 = X2 is tested first, so a zero-length selection with both pairs equal gets
                ' the vertical layout. Vertical lines offer top, centre and bottom points,
                ' horizontal lines offer left, centre and right, and diagonals offer the two end
                ' corners plus the centre.
                If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                    ' Worked case: (500, 0) to (500, 3000) has X1 = X2. Cu, Cm and Cd are shown,
                    ' and only the Y boxes, Button2 and Button5 become usable.
                    RadioBaseCu.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseCd.visible = True
                    ' In every line layout the buttons follow the boxes. Button1 and Button4 are
                    ' enabled with the X boxes, Button2 and Button5 with the Y boxes, and Button3
                    ' and Button6 with the diagonal boxes. Label2 follows the X side and Label3
                    ' the Y side.
                    TextYDirectionLength.Enabled = True
                    TextXDirectionLength.Enabled = False
                    Text斜め軸長.Enabled = False
                    TextXDirectionChange.Enabled = False
                    ' On each reload every change box is reset to the idb() text, the disabled
                    ' ones included. A change typed for the previous selection is therefore not
                    ' carried over to the new one.
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = True
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = False
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = False
                    Button2.Enabled = True
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = True
                    Button6.Enabled = False
                    Label2.Enabled = False
                    Label3.Enabled = True
                    Label性能壁倍率.Enabled = True
                    Label6.Enabled = True

                ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                    ' Worked case: (0, 800) to (2730, 800) has Y1 = Y2 with X1 ≠ X2. Lm, Cm and Rm
                    ' are shown, and only the X side with Button1 and Button4 is usable.
                    RadioBaseLm.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseRm.visible = True
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = False
                    Text斜め軸長.Enabled = False
                    TextXDirectionChange.Enabled = True
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = False
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = False
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = True
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = True
                    Button5.Enabled = False
                    Button6.Enabled = False
                    Label2.Enabled = True
                    Label3.Enabled = False
                    Label性能壁倍率.Enabled = True
                    Label6.Enabled = True
                Else
                    ' For a diagonal the two corners offered follow the slope. A line rising left
                    ' to right offers lower-left and upper-right; a falling one offers upper-left
                    ' and lower-right, whichever endpoint comes first. Y1 cannot equal Y2 here, so
                    ' one of the two tests always holds.
                    If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                        ' Worked case: (0, 0) to (1000, 2000) rises from left to right and gives
                        ' Ld, Cm and Ru. Reversed as (1000, 2000) to (0, 0), Y1 > Y2 and X1 > X2
                        ' take the last inner branch, which offers the same three radios.
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            RadioBaseLd.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRu.visible = True
                        Else
                            ' Here X1 > X2 with Y1 < Y2, for example (1000, 0) to (0, 2000). The
                            ' line runs from the lower right to the upper left, so Rd and Lu are
                            ' offered. X1 cannot equal X2 in this branch, because the vertical
                            ' case was taken first.
                            RadioBaseLu.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRd.visible = True
                        End If
                    ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            ' Worked case: (0, 2000) to (1000, 0) falls from the upper left to the
                            ' lower right, so Lu, Cm and Rd are offered.
                            RadioBaseLu.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRd.visible = True
                        Else
                            ' Both coordinates fall here, for example (1000, 2000) to (0, 0). The
                            ' line still rises from left to right, so Ld, Cm and Ru are offered.
                            RadioBaseLd.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRu.visible = True
                        End If
                    End If
                    ' A diagonal has both deltas non-zero, so every size box and all six size
                    ' buttons are enabled. The diagonal change box is enabled only in this branch
                    ' of the layout.
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = True
                    Text斜め軸長.Enabled = True
                    TextXDirectionChange.Enabled = True
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = True
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = True
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button6.Enabled = True
                    Label2.Enabled = True
                    Label3.Enabled = True
                    Label性能壁倍率.Enabled = True
                    Label6.Enabled = True
                End If
                ' Length of the selected line, cut to one decimal: Fix((√(a² + b²) + 0.01) × 10) /
                ' 10. Here a and b are the results of the Math member named by Messages.idw(),
                ' applied to the X and Y differences. The 0.01 lifts values just below a tenth, so
                ' 1499.995 becomes 15000.05, then 15000, then 1500.0. A 3000 by 4000 line gives
                ' 5000.0. The member is resolved by late binding at run time, so a bad name fails
                ' only when this line executes.
                Me._diagonalLength = Fix((Sqrt(NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordX1 - SharedState.WWCoordX2}, Nothing, Nothing, Nothing) ^ 2 + NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordY1 - SharedState.WWCoordY2}, Nothing, Nothing, Nothing) ^ 2) + 0.01) * 10) / 10
                ' Signed run and rise from the first endpoint to the second. For example, (1000,
                ' 500) to (3000, 2500) gives 2000 and 2000. They are zero for vertical and
                ' horizontal lines respectively.
                _itemSeven = SharedState.WWCoordX2 - SharedState.WWCoordX1
                _itemEight = SharedState.WWCoordY2 - SharedState.WWCoordY1
                ' The length is written for every orientation, not only for diagonals. For a
                ' vertical or horizontal line the box shows the value even though it was disabled
                ' above.
                Text斜め軸長.Text = Format(_diagonalLength, Messages.idb())

                ' Button7 and Label4 are for a true diagonal only: a vertical, horizontal or
                ' zero-length line disables them.
                If _itemSeven = 0 Or _itemEight = 0 Or _diagonalLength = 0 Then


                    Button7.Enabled = False
                    Label4.Enabled = False

                Else
                    Button7.Enabled = True
                    Label4.Enabled = True

                End If



                ' A stored base point is kept only if its radio is both enabled and visible for
                ' this orientation. The empty branches fall through to the defaults at ano1, and
                ' only the final Else jumps to ano2 to keep the stored point. Kijunten 0 skips
                ' this test and is also defaulted, so the disabled centre point is never kept for
                ' a line. Control.Visible reads False while any parent is hidden, so with the
                ' group or the form hidden every stored point is replaced. A code outside 0 to 8
                ' matches no test, goes to ano2 and checks no radio.
                If SharedState.Kijunten <> TypeKijunten.CenterCenter Then
                    ' VB And does not short-circuit, so every test reads its radio's Enabled or
                    ' Visible flag even when Kijunten names another point. The first eight tests
                    ' check Enabled and the next eight check Visible. Only a code that passes both
                    ' reaches the Else.
                    If SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.Enabled = False Then

                    ElseIf SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.visible = False Then
                    Else
                        ' Worked case: a rising diagonal with stored 7 (Ld). Ld was made visible
                        ' above, so if its Enabled flag is True no test matches. Control jumps to
                        ' ano2, Ld is checked, and Kijunten is not changed.
                        GoTo ano2
                    End If
                End If
' Default base point when the stored one was not usable: 1 (top) for vertical and 3 (left-middle)
' for horizontal. For a diagonal it is the right-hand end, unless the stored code already names
' one of the two offered ends. In that case the code is kept as it is and its radio is not
' checked.
ano1:
                ' Worked case: stored 8 (Lu) on the rising diagonal (0, 0) to (1000, 2000). Lu is
                ' hidden, so an empty branch matches and control arrives here. Since 8 is neither
                ' 5 nor 7, Kijunten becomes 5 and Ru is checked.
                If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                    ' The default is written back to SharedState.Kijunten, not only to the radio.
                    ' It therefore outlasts this tick, and it is the code the next selection's
                    ' check starts from.
                    SharedState.Kijunten = TypeKijunten.CenterUpper
                    RadioBaseCu.Checked = True
                ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                    ' Worked case: a horizontal line with stored 1 (Cu). Cu is hidden, so the
                    ' check fails and control reaches here, where 3 is stored and Lm is checked.
                    SharedState.Kijunten = TypeKijunten.LeftCenter
                    RadioBaseLm.Checked = True
                Else
                    If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                SharedState.Kijunten = TypeKijunten.RightUpper
                                RadioBaseRu.Checked = True
                            End If
                        Else
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                ' For X1 > X2 with Y1 < Y2, the right-hand end is the lower one,
                                ' because the line starts at the lower right. The default is
                                ' therefore 6 (Rd).
                                SharedState.Kijunten = TypeKijunten.RightDown
                                RadioBaseRd.Checked = True
                            End If
                        End If
                    ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                ' A falling line with X1 < X2, such as (0, 2000) to (1000, 0),
                                ' ends at the lower right, so 6 (Rd) is the default.
                                SharedState.Kijunten = TypeKijunten.RightDown
                                RadioBaseRd.Checked = True
                            End If
                        Else
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                ' With both coordinates decreasing, for example (1000, 2000) to
                                ' (0, 0), the right-hand end is the upper one, so 5 (Ru) is the
                                ' default.
                                SharedState.Kijunten = TypeKijunten.RightUpper
                                RadioBaseRu.Checked = True
                            End If
                        End If
                    End If
                End If
                ' Jumps past ano2, because the default branch above has already checked its own
                ' radio.
                GoTo ano3
' Only the GoTo inside the check reaches this label. The default path above always jumps over it
' to ano3.
ano2:
                ' Base-point codes map to radios as 8 Lu, 3 Lm, 7 Ld, 1 Cu, 0 Cm, 2 Cd, 5 Ru, 4
                ' Rm, 6 Rd. Every mode below uses the same mapping.
                If SharedState.Kijunten = TypeKijunten.LeftUpper Then
                    ' Setting Checked to True on a radio button clears the other auto-check radio
                    ' buttons that share its container. Only the matching base point ends up
                    ' selected among those.
                    RadioBaseLu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftCenter Then
                    RadioBaseLm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftDown Then
                    RadioBaseLd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterUpper Then
                    RadioBaseCu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                    RadioBaseCm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterDown Then
                    RadioBaseCd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightUpper Then
                    RadioBaseRu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightCenter Then
                    RadioBaseRm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightDown Then
                    RadioBaseRd.Checked = True
                End If
ano3:

                ' Type 4 rows load the full wall attribute set; type 1 rows only hide the wall
                ' groups.
                If SharedState.CadData(SharedState.WWorkLine, 0) = 4 Then

                    Group壁番号.Visible = True
                    ' Group接合部仕様 is hidden only by the type-1 branch below. When a wall follows a
                    ' line, it is shown again here.
                    Group接合部仕様.Visible = True

                    ' Column 49 goes into TextBox1 exactly as stored, without Val or Format.
                    TextBox1.Text = SharedState.CadData(SharedState.WWorkLine, 49)

                    If SharedState.TaiShindanKOHO = 2 Then '新耐震診断法時
                        Group開口低減.Visible = False
                    Else '旧耐荷重診断法時
                        Group開口低減.Visible = True
                    End If

                    ' This block only shows Group基礎仕様, and only when Kaisu is 1. It is hidden only
                    ' in the type-1 branch below, so otherwise it keeps its last visibility.
                    If SharedState.Kaisu = 1 Then
                        Group基礎仕様.Visible = True
                    End If

                    ' When TaiShindan is not 2, this block does not touch the degradation groups,
                    ' which keep their previous visibility. The two material-height groups are
                    ' shown anyway a few lines below.
                    If SharedState.TaiShindan = 2 Then
                        Group劣化程度1.Visible = True
                        Group劣化程度2.Visible = True
                        Group劣化程度3.Visible = True
                        Group劣化程度4.Visible = True
                        Group外面材要素高.Visible = True
                        Group内面材要素高.Visible = True

                        Group劣化程度1.Visible = True
                        Group劣化程度2.Visible = True
                        Group劣化程度3.Visible = True
                        Group劣化程度4.Visible = True
                    End If
                    ' Group壁内法高 is shown for every wall. Whether its box accepts input is decided
                    ' from KabeYoso further down.
                    Group壁内法高.Visible = True
                    ' Default opening width. Column 20 below overwrites it only for codes 0 and 1,
                    ' so codes 2 and 3 keep this first radio.
                    Radio開口幅1.Checked = True


                    ' Group階高変更 is shown for every wall. Its box is filled from column 39 further
                    ' down.
                    Group階高変更.Visible = True


                    ' These two groups are shown for every wall, whatever TaiShindan is. Whether
                    ' they accept input is decided further down from KabeYoso.
                    Group外面材要素高.Visible = True
                    Group内面材要素高.Visible = True

                    ' Column 9 holds the 1-based wall specification, and value n checks the radio
                    ' at index n − 1. Values 1 to 20 select 01 to 20, and 21 to 40 select A to T.
                    ' Val of an empty or non-numeric cell is 0, which gives −1, so no radio
                    ' matches and the previous choice stays checked.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 0 Then
                        ' Each test parses column 9 again with Val. A cell such as "3abc" reads as
                        ' 3 and checks Radio壁複仕様03. A fractional cell such as 3.5 gives 2.5 and
                        ' matches none of the forty tests.
                        Radio壁複仕様01.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 1 Then
                        Radio壁複仕様02.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 2 Then
                        Radio壁複仕様03.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 3 Then
                        Radio壁複仕様04.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 4 Then
                        Radio壁複仕様05.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 5 Then
                        Radio壁複仕様06.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 6 Then
                        Radio壁複仕様07.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 7 Then
                        Radio壁複仕様08.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 8 Then
                        Radio壁複仕様09.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 9 Then
                        Radio壁複仕様10.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 10 Then
                        Radio壁複仕様11.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 11 Then
                        Radio壁複仕様12.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 12 Then
                        Radio壁複仕様13.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 13 Then
                        Radio壁複仕様14.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 14 Then
                        Radio壁複仕様15.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 15 Then
                        Radio壁複仕様16.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 16 Then
                        Radio壁複仕様17.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 17 Then
                        Radio壁複仕様18.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 18 Then
                        Radio壁複仕様19.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 19 Then
                        Radio壁複仕様20.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 20 Then
                        Radio壁複仕様A.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 21 Then
                        Radio壁複仕様B.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 22 Then
                        Radio壁複仕様C.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 23 Then
                        Radio壁複仕様D.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 24 Then
                        Radio壁複仕様E.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 25 Then
                        Radio壁複仕様F.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 26 Then
                        Radio壁複仕様G.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 27 Then
                        Radio壁複仕様H.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 28 Then
                        Radio壁複仕様I.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 29 Then
                        Radio壁複仕様J.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 30 Then
                        Radio壁複仕様K.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 31 Then
                        Radio壁複仕様L.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 32 Then
                        Radio壁複仕様M.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 33 Then
                        Radio壁複仕様N.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 34 Then
                        Radio壁複仕様O.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 35 Then
                        Radio壁複仕様P.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 36 Then
                        Radio壁複仕様Q.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 37 Then
                        Radio壁複仕様R.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 38 Then
                        Radio壁複仕様S.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 39 Then
                        Radio壁複仕様T.Checked = True
                    End If
                    ' _countThree receives the raw 1-based value, not the radio index, and it is
                    ' assigned before RefreshWallList is called.
                    _countThree = Val(SharedState.CadData(SharedState.WWorkLine, 9))
                    RefreshWallList()

                    ' Column 16 codes 1, 21, 2, 3 and 4 each pick their own radio; any other value
                    ' leaves the previous selection.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 1 Then
                        ' Each code is matched exactly. An empty cell reads as 0 and checks none
                        ' of the five radios.
                        Radio接仕変1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 21 Then
                        Radio接仕変21.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 2 Then
                        Radio接仕変2.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 3 Then
                        Radio接仕変3.Checked = True
                    End If

                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 4 Then
                        ' Because each code is matched exactly, the order of these five tests does
                        ' not change which radio ends up checked.
                        Radio接仕変4.Checked = True
                    End If

                    ' This must run after the column-16 radios are set, because the fallback reads
                    ' which radio is checked. A positive column 27 wins. Otherwise the default
                    ' comes from 接合部KN by radio: 1 uses (1), 21 uses (2), 2 uses (3), 3 uses (4)
                    ' and 4 uses (5). If the column-16 code matches none of the five, the radio
                    ' left checked from the previous wall decides.
                    If SharedState.耐力低減計算 = 2 Then
                        ' When 耐力低減計算 is any value other than 2, this block is skipped and the
                        ' tension box keeps the text from the previous wall.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 27)) > 0 Then
                            Text接合部短期引張.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 27)), Messages.idb())
                        Else
                            ' If none of the five radios is checked, none of these assignments
                            ' runs and the box keeps its previous text.
                            If Radio接仕変1.Checked = True Then
                                Text接合部短期引張.Text = Format(SharedState.接合部KN(1), Messages.idb())
                            End If
                            If Radio接仕変21.Checked = True Then
                                Text接合部短期引張.Text = Format(SharedState.接合部KN(2), Messages.idb())
                            End If
                            If Radio接仕変2.Checked = True Then
                                Text接合部短期引張.Text = Format(SharedState.接合部KN(3), Messages.idb())
                            End If
                            If Radio接仕変3.Checked = True Then
                                Text接合部短期引張.Text = Format(SharedState.接合部KN(4), Messages.idb())
                            End If
                            If Radio接仕変4.Checked = True Then
                                Text接合部短期引張.Text = Format(SharedState.接合部KN(5), Messages.idb())
                            End If
                        End If
                    End If
                    ' Columns 50 to 61 hold degradation data, and they are loaded only when
                    ' TaiShindan is 2. For any other value the degradation radios, their text
                    ' boxes and the column-52 box keep what the previous wall left. The three
                    ' repair boxes are the exception, since they are read again below.
                    If SharedState.TaiShindan = 2 Then

                        ' Values up to 5, including 0 and empty, count as the first grade. Values
                        ' 6 and 7 pick the other two, and anything above 7 leaves the previous
                        ' radio.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 50)) <= 5 Then
                            Radio軸劣変1.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 50)) = 6 Then
                            Radio軸劣変2.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 50)) = 7 Then
                            Radio軸劣変3.Checked = True
                        End If

                        ' Only exactly 1 in column 52 ticks the box. Zero, an empty cell or any
                        ' other number clears it.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 52)) = 1 Then
                            Check軸劣変改修.Checked = True
                        Else
                            Check軸劣変改修.Checked = False
                        End If

                        ' Here the first grade covers values up to 1, so 0 and empty map to it.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 53)) <= 1 Then
                            Radio外劣変1.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 53)) = 2 Then
                            Radio外劣変2.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 53)) = 3 Then
                            Radio外劣変3.Checked = True
                        End If
                        ' A zero in column 54 shows the fixed default text instead of a formatted
                        ' 0.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 54)) = 0 Then
                            ' The jvs() text is the zero default for the outer box and the inner
                            ' box. The middle box gets it only while its first grade is checked.
                            Text外面劣化.Text = Messages.jvs()
                        Else
                            ' A non-zero value is parsed with Val and shown through the idb()
                            ' format, so negative values are displayed as well.
                            Text外面劣化.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 54)), Messages.idb())
                        End If

                        If Val(SharedState.CadData(SharedState.WWorkLine, 55)) = 1 Then
                            Check外劣変改修.Checked = True
                        Else
                            Check外劣変改修.Checked = False
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 56)) <= 1 Then
                            Radio中劣変1.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 56)) = 2 Then
                            Radio中劣変2.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 56)) = 3 Then
                            Radio中劣変3.Checked = True
                        End If
                        ' With column 57 at zero, only grades 1 and 3 have a default text; grade 2
                        ' leaves the box as it was.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 57)) = 0 Then
                            If Radio中劣変1.Checked = True Then
                                Text中面劣化.Text = Messages.jvs()
                            End If
                            If Radio中劣変3.Checked = True Then
                                ' When column 57 is zero and grade 3 is checked, the box gets the
                                ' idb() text instead of jvs().
                                Text中面劣化.Text = Messages.idb()
                            End If
                        Else
                            ' A non-zero column 57 is shown whichever grade radio is checked.
                            Text中面劣化.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 57)), Messages.idb())
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 58)) = 1 Then
                            Check中劣変改修.Checked = True
                        Else
                            Check中劣変改修.Checked = False
                        End If
                        ' Column 59 uses the same grading as columns 53 and 56. Values up to 1,
                        ' including 0 and an empty cell, give the first radio; 2 and 3 give the
                        ' others; higher values change nothing.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 59)) <= 1 Then
                            Radio内劣変1.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 59)) = 2 Then
                            Radio内劣変2.Checked = True
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 59)) = 3 Then
                            Radio内劣変3.Checked = True
                        End If


                        ' Unlike the middle box, the inner box always gets jvs() for a zero,
                        ' whichever grade radio is checked.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 60)) = 0 Then
                            Text内面劣化.Text = Messages.jvs()
                        Else
                            Text内面劣化.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 60)), Messages.idb())
                        End If

                        If Val(SharedState.CadData(SharedState.WWorkLine, 61)) = 1 Then
                            Check内劣変改修.Checked = True
                        Else
                            Check内劣変改修.Checked = False
                        End If
                    End If
                    ' A zero in column 23 means the wall has no foundation choice of its own, so
                    ' the building-wide KisoBunRui (1 to 3) selects it.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 0 Then

                        ' A KisoBunRui outside 1 to 3 checks no radio, so the previous wall's
                        ' foundation choice stays selected.
                        If SharedState.KisoBunRui = 1 Then
                            Radio基仕変1.Checked = True
                        End If
                        If SharedState.KisoBunRui = 2 Then
                            Radio基仕変2.Checked = True
                        End If
                        If SharedState.KisoBunRui = 3 Then
                            Radio基仕変3.Checked = True
                        End If
                    Else

                        ' Each stored value is matched exactly, so anything other than 1, 2 or 3
                        ' leaves the previous radio checked.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 1 Then
                            Radio基仕変1.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 2 Then
                            Radio基仕変2.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 3 Then
                            Radio基仕変3.Checked = True
                        End If
                    End If

                    If Val(SharedState.CadData(SharedState.WWorkLine, 20)) = 0 Then
                        Radio開口幅1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 20)) = 1 Then
                        Radio開口幅2.Checked = True
                    End If
                    ' The opening type is loaded for width codes 1 to 3. Code 0 and any other
                    ' value clear both type radios.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 20)) >= 1 And Val(SharedState.CadData(SharedState.WWorkLine, 20)) <= 3 Then

                        ' Column 21 codes other than 1 and 2, 0 included, leave the previous
                        ' opening-type radio checked, even though the width code allows a type.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 21)) = 1 Then
                            Radio開口種1.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 21)) = 2 Then
                            Radio開口種2.Checked = True
                        End If
                    Else
                        Radio開口種1.Checked = False
                        Radio開口種2.Checked = False
                    End If

                    ' Mode 1 disables and clears the reduction inputs. Mode 2 loads columns 64, 62
                    ' and 63, and shows zero or negative heights as blank. Any other value leaves
                    ' these controls untouched.
                    If SharedState.耐力低減計算 = 1 Then
                        Group開口低減方法面材高.Enabled = False
                        Check開口低減方法.Checked = False
                        Text開口垂れ壁.Text = ""
                        Text開口腰壁.Text = ""
                    ElseIf SharedState.耐力低減計算 = 2 Then
                        ' Mode 2 enables the group first and then writes the check box and both
                        ' height boxes. None of the previous wall's values remain.
                        Group開口低減方法面材高.Enabled = True
                        If Val(SharedState.CadData(SharedState.WWorkLine, 64)) = 1 Then
                            Check開口低減方法.Checked = True
                        Else
                            Check開口低減方法.Checked = False
                        End If

                        If Val(SharedState.CadData(SharedState.WWorkLine, 62)) > 0 Then
                            ' The test parses the cell with Val, but Format is given the cell
                            ' itself with the ihk() pattern.
                            Text開口垂れ壁.Text = Format(SharedState.CadData(SharedState.WWorkLine, 62), Messages.ihk())
                        Else
                            Text開口垂れ壁.Text = ""
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 63)) > 0 Then
                            Text開口腰壁.Text = Format(SharedState.CadData(SharedState.WWorkLine, 63), Messages.ihk())
                        Else
                            Text開口腰壁.Text = ""
                        End If
                    End If

                    ' Columns 25 and 26 tick their boxes only when they hold exactly 1. Every
                    ' other value, empty included, unticks them.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 25)) = 1 Then
                        Check接仕変改修.Checked = True
                    Else
                        Check接仕変改修.Checked = False
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 26)) = 1 Then
                        Check基仕変改修.Checked = True
                    Else
                        Check基仕変改修.Checked = False
                    End If
                    ' These three reads repeat those for columns 55, 58 and 61 in the TaiShindan 2
                    ' block. The three repair boxes are therefore refreshed for every wall,
                    ' whatever TaiShindan is.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 55)) = 1 Then
                        Check外劣変改修.Checked = True
                    Else
                        Check外劣変改修.Checked = False
                    End If

                    If Val(SharedState.CadData(SharedState.WWorkLine, 58)) = 1 Then
                        Check中劣変改修.Checked = True
                    Else
                        Check中劣変改修.Checked = False
                    End If

                    If Val(SharedState.CadData(SharedState.WWorkLine, 61)) = 1 Then
                        Check内劣変改修.Checked = True
                    Else
                        Check内劣変改修.Checked = False
                    End If
                    ' Column 39 is shown only when positive; zero or negative blanks the box.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 39)) > 0 Then
                        Text階高変更.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 39)), Messages.ihk())
                    Else
                        Text階高変更.Text = ""
                    End If

                    ' KabeYoso is indexed by the 0-based specification (column 9 minus 1), and
                    ' this guard keeps that index from being −1. When column 9 is 0 or empty, the
                    ' three height boxes keep whatever state the previous wall left.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 9)) > 0 Then
                        ' The clear-height box applies when the specification has a positive value
                        ' in KabeYoso column 3 or 5. Column 3 alone drives the outer-material
                        ' height box, and column 5 alone drives the inner one.
                        If Val(SharedState.KabeYoso(Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1, 3)) > 0 Or Val(SharedState.KabeYoso(Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1, 5)) > 0 Then
                            ' Worked case: column 9 holds 3, so KabeYoso row 2 is read. If its
                            ' column 3 is 0 and its column 5 is 12, the clear-height box is
                            ' enabled, the outer box is blanked and disabled, and the inner box is
                            ' enabled.
                            Text壁内法高.Enabled = True
                            If Val(SharedState.CadData(SharedState.WWorkLine, 32)) = 0 Then
                                ' A zero in column 32 means the wall has no value of its own, so
                                ' the 構造横架 entry for the current Kaisu is shown instead.
                                Text壁内法高.Text = Format(SharedState.構造横架(SharedState.Kaisu), Messages.ihk())
                            Else
                                ' A non-zero column 32 is parsed with Val and shown through ihk().
                                ' Negative values are shown as well, because the test is only for
                                ' zero.
                                Text壁内法高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 32)), Messages.ihk())
                            End If
                        Else
                            ' When neither KabeYoso column is positive, the box is disabled and
                            ' blanked, so no value shown for the previous wall remains.
                            Text壁内法高.Enabled = False
                            Text壁内法高.Text = ""
                        End If


                        If Val(SharedState.KabeYoso(Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1, 3)) > 0 Then
                            Text外面材要素高.Enabled = True
                            ' Unlike the clear-height box, a zero in column 35 has no fallback
                            ' value; the box is simply left blank.
                            If Val(SharedState.CadData(SharedState.WWorkLine, 35)) = 0 Then
                                Text外面材要素高.Text = ""
                            Else
                                ' Worked case: column 35 holding 455 is parsed to 455 and shown
                                ' through the ihk() pattern.
                                Text外面材要素高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 35)), Messages.ihk())
                            End If
                        Else
                            Text外面材要素高.Text = ""
                            Text外面材要素高.Enabled = False
                        End If
                        If Val(SharedState.KabeYoso(Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1, 5)) > 0 Then
                            Text内面材要素高.Enabled = True
                            If Val(SharedState.CadData(SharedState.WWorkLine, 36)) = 0 Then
                                Text内面材要素高.Text = ""
                            Else
                                Text内面材要素高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 36)), Messages.ihk())
                            End If
                        Else
                            Text内面材要素高.Text = ""
                            Text内面材要素高.Enabled = False
                        End If
                    End If
                    ' Each newly loaded wall starts with no change of brace direction.
                    Radio筋かい変更無.Checked = True
                    ' Linear scan over every CadData row for a type-201 entry whose column 25
                    ' equals this wall's column 11. The first match fills the damper box and jumps
                    ' past the clearing code. If nothing matches, the box is cleared and disabled.
                    ' The cost grows with LineCount and is paid once per selection change.
                    For Linek = 1 To SharedState.LineCount
                        ' Worked case: this wall's column 11 holds 7. The first row whose column 0
                        ' is 201 and whose column 25 equals 7 supplies the damper values. Both
                        ' comparisons run for every row, because And does not short-circuit.
                        If SharedState.CadData(Linek, 0) = 201 And SharedState.CadData(Linek, 25) = SharedState.CadData(SharedState.WWorkLine, 11) Then
                            ' A match enables the group, Label7, Label17, Text制震金具4 and Text制震金具2.
                            ' The text of Text制震金具4 is not changed here.
                            Group制震金具.Enabled = True
                            Label7.Enabled = True
                            Label17.Enabled = True
                            Text制震金具4.Enabled = True
                            Text制震金具2.Enabled = True
                            If SharedState.CadData(Linek, 5) = "" Then
                                Text制震金具1.Text = ""
                            Else
                                Text制震金具1.Text = SharedState.CadData(Linek, 5)
                            End If
                            ' Column 14 of the damper row goes through Format with idb(), while
                            ' columns 5 and 15 are copied as stored.
                            Text制震金具2.Text = Format(SharedState.CadData(Linek, 14), Messages.idb())
                            ' The third damper value is used only when TaiShindan is 2; otherwise
                            ' it is blanked and disabled.
                            If SharedState.TaiShindan = 2 Then
                                Label10.Enabled = True
                                Text制震金具3.Enabled = True
                                Text制震金具3.Text = SharedState.CadData(Linek, 15)
                            Else
                                Label10.Enabled = False
                                Text制震金具3.Text = ""
                                Text制震金具3.Enabled = False
                            End If
                            GoTo ano4
                        End If
                    Next

                    ' With no match, the three damper text boxes are emptied and Group制震金具 is
                    ' disabled. Text制震金具2, Text制震金具3 and Text制震金具4 keep their own Enabled flags.
                    Label7.Enabled = False
                    Label10.Enabled = False
                    Label17.Enabled = False
                    Text制震金具1.Text = ""
                    Text制震金具2.Text = ""
                    Text制震金具3.Text = ""
                    Group制震金具.Enabled = False
' Both the match path and the no-match path meet here, so CheckWallSpecMatch runs on every reload
' of a type-4 row.
ano4:
                    ' Group筋かい方向 follows _flagFour as it stands once CheckWallSpecMatch returns.
                    CheckWallSpecMatch()
                    If _flagFour = True Then
                        Group筋かい方向.Enabled = True
                    Else
                        Group筋かい方向.Enabled = False
                    End If

                ElseIf SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then
                    Group壁番号.Visible = False

                    Group接合部仕様.Visible = False
                    Group基礎仕様.Visible = False
                    Group制震金具.Visible = False
                    Group開口低減.Visible = False
                    Group階高変更.Visible = False
                    Group壁内法高.Visible = False
                    Group外面材要素高.Visible = False
                    Group内面材要素高.Visible = False

                    ' When TaiShindan is not 2, the four degradation groups keep whatever
                    ' visibility the previous wall gave them.
                    If SharedState.TaiShindan = 2 Then
                        Group開口低減.Visible = False
                        Group筋かい方向.Visible = False
                        Group劣化程度1.Visible = False
                        Group劣化程度2.Visible = False
                        Group劣化程度3.Visible = False
                        Group劣化程度4.Visible = False

                    End If


                End If
                ' Focus moves only when a new selection has been loaded, not on every tick.
                Button終了.Focus()
            End If
        ElseIf SharedState.WorkSentakuSyile = 0 Then

            ' In mode 0, a type-1 row gets the line layout and sets _flagTwo True on every tick.
            ' Any other row gets the area layout in the ElseIf below, which sets _flagTwo False.
            If SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then

                _flagTwo = True

                If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then
                    _firstRowValues(0) = SharedState.WWCoordX1
                    _firstRowValues(1) = SharedState.WWCoordX2
                    _firstRowValues(2) = SharedState.WWCoordY1
                    _firstRowValues(3) = SharedState.WWCoordY2

                    ' As in mode 1, RefreshOverlay runs once per change, before the radios are
                    ' rebuilt.
                    RefreshOverlay()

                    ' Same layout as mode 1: three radios fit the orientation, and the centre is
                    ' shown but disabled.
                    RadioBaseLu.visible = False
                    RadioBaseLm.visible = False
                    RadioBaseLd.visible = False
                    RadioBaseCu.visible = False
                    RadioBaseCm.visible = False
                    RadioBaseCd.visible = False
                    RadioBaseRu.visible = False
                    RadioBaseRm.visible = False
                    RadioBaseRd.visible = False
                    RadioBaseCm.Enabled = False
                    RadioBaseCm.BackColor = Color.DarkGray
                    ' The orientation tests and control settings below match mode 1 case for case.
                    ' (500, 0) to (500, 3000) again yields Cu, Cm and Cd, with only the Y side
                    ' usable.
                    If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                        RadioBaseCu.visible = True
                        RadioBaseCm.visible = True
                        RadioBaseCd.visible = True
                        TextYDirectionLength.Enabled = True
                        TextXDirectionLength.Enabled = False
                        Text斜め軸長.Enabled = False
                        TextXDirectionChange.Enabled = False
                        TextXDirectionChange.Text = Messages.idb()
                        TextYDirectionChange.Enabled = True
                        TextYDirectionChange.Text = Messages.idb()
                        Text斜め軸増減.Enabled = False
                        Text斜め軸増減.Text = Messages.idb()
                        Button1.Enabled = False
                        Button2.Enabled = True
                        Button3.Enabled = False
                        Button4.Enabled = False
                        Button5.Enabled = True
                        Button6.Enabled = False
                        Label2.Enabled = False
                        Label3.Enabled = True
                        Label性能壁倍率.Enabled = True
                        Label6.Enabled = True

                    ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                        RadioBaseLm.visible = True
                        RadioBaseCm.visible = True
                        RadioBaseRm.visible = True
                        TextXDirectionLength.Enabled = True
                        TextYDirectionLength.Enabled = False
                        Text斜め軸長.Enabled = False
                        TextXDirectionChange.Enabled = True
                        TextXDirectionChange.Text = Messages.idb()
                        TextYDirectionChange.Enabled = False
                        TextYDirectionChange.Text = Messages.idb()
                        Text斜め軸増減.Enabled = False
                        Text斜め軸増減.Text = Messages.idb()
                        Button1.Enabled = True
                        Button2.Enabled = False
                        Button3.Enabled = False
                        Button4.Enabled = True
                        Button5.Enabled = False
                        Button6.Enabled = False
                        Label2.Enabled = True
                        Label3.Enabled = False
                        Label性能壁倍率.Enabled = True
                        Label6.Enabled = True
                    Else
                        If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                            If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                                RadioBaseLd.visible = True
                                RadioBaseCm.visible = True
                                RadioBaseRu.visible = True
                            Else
                                RadioBaseLu.visible = True
                                RadioBaseCm.visible = True
                                RadioBaseRd.visible = True
                            End If
                        ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                            If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                                RadioBaseLu.visible = True
                                RadioBaseCm.visible = True
                                RadioBaseRd.visible = True
                            Else
                                RadioBaseLd.visible = True
                                RadioBaseCm.visible = True
                                RadioBaseRu.visible = True
                            End If
                        End If


                        TextXDirectionLength.Enabled = True
                        TextYDirectionLength.Enabled = True
                        Text斜め軸長.Enabled = True
                        TextXDirectionChange.Enabled = True
                        TextXDirectionChange.Text = Messages.idb()
                        TextYDirectionChange.Enabled = True
                        TextYDirectionChange.Text = Messages.idb()
                        Text斜め軸増減.Enabled = True
                        Text斜め軸増減.Text = Messages.idb()
                        Button1.Enabled = True
                        Button2.Enabled = True
                        Button3.Enabled = True
                        Button4.Enabled = True
                        Button5.Enabled = True
                        Button6.Enabled = True
                        Label2.Enabled = True
                        Label3.Enabled = True
                        Label性能壁倍率.Enabled = True
                        Label6.Enabled = True
                    End If

                    ' Same one-decimal truncated length as in mode 1.
                    Me._diagonalLength = Fix((Sqrt(NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordX1 - SharedState.WWCoordX2}, Nothing, Nothing, Nothing) ^ 2 + NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordY1 - SharedState.WWCoordY2}, Nothing, Nothing, Nothing) ^ 2) + 0.01) * 10) / 10
                    ' These use the same second-minus-first sign as in mode 1. (1000, 500) to
                    ' (3000, 2500) again gives 2000 and 2000.
                    _itemSeven = SharedState.WWCoordX2 - SharedState.WWCoordX1
                    _itemEight = SharedState.WWCoordY2 - SharedState.WWCoordY1
                    Text斜め軸長.Text = Format(_diagonalLength, Messages.idb())

                    If _itemSeven = 0 Or _itemEight = 0 Or _diagonalLength = 0 Then


                        Button7.Enabled = False
                        Label4.Enabled = False

                    Else
                        Button7.Enabled = True
                        Label4.Enabled = True

                    End If


                    ' Same base-point check and defaults as in mode 1.
                    If SharedState.Kijunten <> TypeKijunten.CenterCenter Then
                        If SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.Enabled = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.Enabled = False Then

                        ElseIf SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.visible = False Then
                        ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.visible = False Then
                        Else
                            ' As in mode 1, only a stored code whose radio is both enabled and
                            ' visible gets here and keeps its value.
                            GoTo ano6
                        End If
                    End If
' The defaults mirror ano1 in mode 1. A vertical line gets 1 and a horizontal line gets 3. A
' diagonal gets its right-hand end unless that slope's 5 or 7 is already stored.
ano5:
                    If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                        SharedState.Kijunten = TypeKijunten.CenterUpper
                        RadioBaseCu.Checked = True
                    ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                        SharedState.Kijunten = TypeKijunten.LeftCenter
                        RadioBaseLm.Checked = True
                    Else
                        If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                            If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                                If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                    SharedState.Kijunten = TypeKijunten.RightUpper
                                    RadioBaseRu.Checked = True
                                End If
                            Else
                                If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                    SharedState.Kijunten = TypeKijunten.RightDown
                                    RadioBaseRd.Checked = True
                                End If
                            End If
                        ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                            If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                                If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                    SharedState.Kijunten = TypeKijunten.RightDown
                                    RadioBaseRd.Checked = True
                                End If
                            Else
                                If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                    SharedState.Kijunten = TypeKijunten.RightUpper
                                    RadioBaseRu.Checked = True
                                End If
                            End If
                        End If
                    End If
                    GoTo ano7
ano6:
                    If SharedState.Kijunten = TypeKijunten.LeftUpper Then
                        RadioBaseLu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.LeftCenter Then
                        RadioBaseLm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.LeftDown Then
                        RadioBaseLd.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterUpper Then
                        RadioBaseCu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                        RadioBaseCm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterDown Then
                        RadioBaseCd.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightUpper Then
                        RadioBaseRu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightCenter Then
                        RadioBaseRm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightDown Then
                        RadioBaseRd.Checked = True
                    End If
ano7:

                    ' After a line is loaded in mode 0, the wall-number, room-name, storage-height
                    ' and floor-attribute groups are hidden. The area branch below shows the
                    ' room-name and floor-attribute groups again, but not the other two.
                    Group壁番号.Visible = False

                    Group部屋名.Visible = False


                    Group物置高.Visible = False
                    Group床属性.Visible = False
                    ' Focus moves to Button終了 only inside the change guard, so it happens once per
                    ' newly loaded line.
                    Button終了.Focus()
                End If

            ElseIf _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then

                ' _flagTwo becomes False only on this reload. An area whose four coordinates equal
                ' the cached ones leaves it as the line branch set it.
                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(1) = SharedState.WWCoordX2
                _firstRowValues(2) = SharedState.WWCoordY1
                _firstRowValues(3) = SharedState.WWCoordY2
                _flagTwo = False

                ' Areas never use the diagonal boxes, so both are disabled whichever branch
                ' follows.
                Text斜め軸長.Enabled = False
                Text斜め軸増減.Enabled = False

                ' These two groups are shown again for areas, after a line in mode 0 hid them.
                Group部屋名.Visible = True
                Group床属性.Visible = True

                ' A Kaku3 selection or a rotated Kaku4 selection is not resized here. Every size
                ' and coordinate box is blanked and the size buttons are disabled.
                If SharedState.SentakuKaku3Count > 0 Or (SharedState.SentakuKaku4Count > 0 And SharedState.KaitenChk = True) Then
                    ' The Kaku3 case and the rotated Kaku4 case both blank every size and
                    ' coordinate box, so no size from the previous selection stays on show.
                    TextXDirectionLength.Text = ""
                    TextYDirectionLength.Text = ""
                    TextXDirectionChange.Text = ""
                    TextYDirectionChange.Text = ""
                    Text斜め軸長.Text = ""
                    Text斜め軸増減.Text = ""
                    TextXCoordBase.Text = ""
                    TextYCoordBase.Text = ""
                    TextXCoordOffset.Text = ""
                    TextYCoordOffset.Text = ""
                    Button1.Enabled = False
                    Button4.Enabled = False
                    Button2.Enabled = False
                    Button5.Enabled = False
                    Button3.Enabled = False
                    Button6.Enabled = False
                    Button7.Enabled = False
                    Label4.Enabled = False

                    ' These disables hold on later ticks. For Kaku3 the top block disables the
                    ' same groups, and for rotated Kaku4 it takes its empty branch and leaves them
                    ' alone.
                    Group基準点.Enabled = False
                    Group壁番号.Enabled = False
                    Group大きさ.Enabled = False
                    Group基準座標.Enabled = False
                    Group部屋名.Enabled = True
                Else
                    ' For a plain area only the X and Y size buttons are offered; the diagonal
                    ' buttons 3, 6 and 7 stay disabled.
                    Button1.Enabled = True
                    Button4.Enabled = True
                    Button2.Enabled = True
                    Button5.Enabled = True
                    Button3.Enabled = False
                    Button6.Enabled = False
                    Button7.Enabled = False
                    Label4.Enabled = False

                    ' The X and Y length and change boxes are enabled, but their text is not reset
                    ' here, unlike in the line layouts.
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = True

                    TextXDirectionChange.Enabled = True
                    TextYDirectionChange.Enabled = True
                    ' The diagonal length box, disabled above, gets the idb() text rather than a
                    ' computed length.
                    Text斜め軸長.Text = Messages.idb()
                    Label2.Enabled = True
                    Label3.Enabled = True
                    Label性能壁倍率.Enabled = True
                    Label6.Enabled = True

                    Group基準点.Enabled = True
                    Group壁番号.Enabled = False
                    Group大きさ.Enabled = True
                    Group基準座標.Enabled = True
                    Group部屋名.Enabled = True
                End If

                ' Without a Kaku3 selection, all nine base points are offered, the centre
                ' included. RefreshOverlay runs here only for an unrotated Kaku4 selection.
                If SharedState.SentakuKaku3Count = 0 Then
                    If SharedState.SentakuKaku4Count > 0 And SharedState.KaitenChk = False Then
                        RefreshOverlay()
                    End If
                    ' All nine radios are shown, so the stored code needs no validity check here.
                    ' A code outside 0 to 8 simply checks none of them.
                    RadioBaseLu.visible = True
                    RadioBaseLm.visible = True
                    RadioBaseLd.visible = True
                    RadioBaseCu.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseCd.visible = True
                    RadioBaseRu.visible = True
                    RadioBaseRm.visible = True
                    RadioBaseRd.visible = True
                    ' Enabling the centre radio again reverses the disable applied by the line
                    ' layouts of modes 0, 1 and 12.
                    RadioBaseCm.Enabled = True
                    ' The centre radio is tinted light cyan (192, 255, 255) while it is the stored
                    ' base point, and reset to the control colour otherwise.
                    If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                        RadioBaseCm.BackColor = Color.FromArgb(192, 255, 255)
                    Else
                        RadioBaseCm.BackColor = Color.FromKnownColor(KnownColor.Control)
                    End If
                    If SharedState.Kijunten = TypeKijunten.LeftUpper Then
                        RadioBaseLu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.LeftCenter Then
                        RadioBaseLm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.LeftDown Then
                        RadioBaseLd.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterUpper Then
                        RadioBaseCu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                        RadioBaseCm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.CenterDown Then
                        RadioBaseCd.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightUpper Then
                        RadioBaseRu.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightCenter Then
                        RadioBaseRm.Checked = True
                    End If
                    If SharedState.Kijunten = TypeKijunten.RightDown Then
                        RadioBaseRd.Checked = True
                    End If
                End If
                ' The room name and its hide flag come from SharedState, not from CadData. They
                ' are reloaded only together with the area.
                Combo部屋名.text = SharedState.Situmei
                ' Only a SitumeiHyoji of exactly 1 ticks the hide box; any other value unticks it.
                If SharedState.SitumeiHyoji = 1 Then
                    Check部屋名非表示.Checked = True
                Else
                    Check部屋名非表示.Checked = False
                End If

                ' FloorAttribute 1 and 2 pick their own radios; 0 or any other value falls to the
                ' third option.
                If SharedState.FloorAttribute = 1 Then

                    Radio面積考慮有重心考慮無.Checked = True
                ElseIf SharedState.FloorAttribute = 2 Then
                    Radio面積重心考慮無.Checked = True
                Else
                    Radio面積重心考慮有.Checked = True
                End If


                Button終了.Focus()
            End If
        ElseIf SharedState.WorkSentakuSyile = 6 Then
            ' Mode 6 reload. KaitenChk blocks geometry editing and blanks every size and
            ' coordinate box, yet leaves Button1 to Button6 enabled.
            If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then

                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(1) = SharedState.WWCoordX2
                _firstRowValues(2) = SharedState.WWCoordY1
                _firstRowValues(3) = SharedState.WWCoordY2

                If SharedState.KaitenChk = True Then
                    Group基準点.Enabled = False
                    Group壁番号.Enabled = False
                    Group大きさ.Enabled = False
                    Group基準座標.Enabled = False
                    TextXDirectionLength.Text = ""
                    TextYDirectionLength.Text = ""
                    TextXDirectionChange.Text = ""
                    TextYDirectionChange.Text = ""
                    Text斜め軸長.Text = ""
                    Text斜め軸増減.Text = ""
                    TextXCoordBase.Text = ""
                    TextYCoordBase.Text = ""
                    TextXCoordOffset.Text = ""
                    TextYCoordOffset.Text = ""
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button6.Enabled = True
                Else
                    ' An unrotated selection enables the base-point, size and base-coordinate
                    ' groups but keeps Group壁番号 disabled. The size boxes keep their previous text.
                    Group基準点.Enabled = True
                    Group壁番号.Enabled = False
                    Group大きさ.Enabled = True
                    Group基準座標.Enabled = True
                End If

                ' In mode 6, RefreshOverlay runs for both the rotated and the unrotated case.
                RefreshOverlay()
                ' All nine radios are shown, but Enabled, BackColor and Checked are not set from
                ' Kijunten here. The centre radio keeps whatever an earlier layout gave it.
                RadioBaseLu.visible = True
                RadioBaseLm.visible = True
                RadioBaseLd.visible = True
                RadioBaseCu.visible = True
                RadioBaseCm.visible = True
                RadioBaseCd.visible = True
                RadioBaseRu.visible = True
                RadioBaseRm.visible = True
                RadioBaseRd.visible = True

                ' KoyaTakasa is scaled by 1000 for display, so 1.2 shows as 1200.
                Text物置高.Text = Format(SharedState.KoyaTakasa * 1000, Messages.idb())
                Button終了.Focus()
            End If
            ' This sits outside the change guard, so it runs every tick. The label text is
            ' re-parsed and rewritten only when its value differs from MaxKoyaTakasa for the
            ' current Kaisu times 1000. A change of Kaisu therefore shows without a new selection.
            If Val(Label物置最大高.Text) <> SharedState.MaxKoyaTakasa(SharedState.Kaisu) * 1000 Then
                ' MaxKoyaTakasa is indexed by Kaisu, so the label follows the current storey's
                ' value. Val reads only the leading number in the label text. If that reading
                ' never equals the target, the label is rewritten on every tick.
                Label物置最大高.Text = Format(SharedState.MaxKoyaTakasa(SharedState.Kaisu) * 1000, Messages.idb())
            End If

        ElseIf SharedState.WorkSentakuSyile = 3 Then
            ' A point has only one coordinate pair, so only elements 0 and 2 of the cache are
            ' compared and updated. Elements 1 and 3 keep the values of the last line or area.
            If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(2) <> SharedState.WWCoordY1 Then
                ' Columns 9 to 24 of the point's row are read only inside this guard. Selecting
                ' another point row at the same X and Y therefore does not refresh these controls.
                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(2) = SharedState.WWCoordY1
                ' The point's coordinates go into the base-coordinate boxes. The marker drawn at
                ' the end reads those boxes, but mode 3 skips it.
                TextXCoordBase.Text = Format(SharedState.WWCoordX1, Messages.idb())
                TextYCoordBase.Text = Format(SharedState.WWCoordY1, Messages.idb())

                ' Column 9 is 1-based and picks one of six column-size radios. A value of 0, empty
                ' or above 6 leaves the previous radio checked.
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 0 Then
                    ' Worked case: column 9 holding 4 gives index 3, which checks Radio柱小径4.
                    Radio柱小径1.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 1 Then
                    Radio柱小径2.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 2 Then
                    Radio柱小径3.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 3 Then
                    Radio柱小径4.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 4 Then
                    Radio柱小径5.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 9)) - 1 = 5 Then
                    Radio柱小径6.Checked = True
                End If
                ' Material applies only when TaiShindan is 2; otherwise all three radios are
                ' cleared.
                If SharedState.TaiShindan = 2 Then
                    ' Column 10 is 1-based in the same way. A value of 2 checks Radio柱材質2, while
                    ' 0, an empty cell or a value above 3 checks none.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1 = 0 Then
                        Radio柱材質1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1 = 1 Then
                        Radio柱材質2.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) - 1 = 2 Then
                        Radio柱材質3.Checked = True
                    End If
                Else
                    ' Outside TaiShindan 2 all three material radios are unchecked, so none
                    ' appears selected.
                    Radio柱材質1.Checked = False
                    Radio柱材質2.Checked = False
                    Radio柱材質3.Checked = False

                End If

                ' Columns 11 and 13 are read for every TaiShindan value. Codes 1 to 3 in column 11
                ' pick a grade and others leave the previous one; only 1 in column 13 ticks the
                ' repair box.
                If Val(SharedState.CadData(SharedState.WWorkLine, 11)) = 1 Then
                    Radio劣変1.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 11)) = 2 Then
                    Radio劣変2.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 11)) = 3 Then
                    Radio劣変3.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 13)) = 1 Then
                    Check劣変改修.Checked = True
                Else
                    Check劣変改修.Checked = False
                End If

                ' Column 15 codes 1 and 2 pick X1 and X2, and 0 picks X3. With X3 checked, a zero
                ' in column 17 or 16 disables the matching sub-group.
                If Val(SharedState.CadData(SharedState.WWorkLine, 15)) = 1 Then
                    Radio垂腰壁X1.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 15)) = 2 Then
                    Radio垂腰壁X2.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 15)) = 0 Then
                    Radio垂腰壁X3.Checked = True
                End If

                ' A zero in column 17 disables its six thickness radios. The group itself stays
                ' usable unless X3 is checked.
                If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 0 Then
                    Radio垂壁厚X1.Enabled = False
                    Radio垂壁厚X2.Enabled = False
                    Radio垂壁厚X3.Enabled = False
                    Radio垂壁厚X4.Enabled = False
                    Radio垂壁厚X5.Enabled = False
                    Radio垂壁厚X6.Enabled = False
                    ' Radio垂腰壁X3 is read after the column-15 tests have set it, so the group's
                    ' state follows this tick's column 15. If column 15 held a value other than 0,
                    ' 1 or 2, the X3 state left by the previous point decides.
                    If Radio垂腰壁X3.Checked = True Then
                        DropWallXGroup.Enabled = False
                    Else
                        DropWallXGroup.Enabled = True
                    End If


                Else
                    ' A non-zero column 17 enables the group and all six thickness radios, then
                    ' checks the one matching codes 1 to 6. Higher codes check none.
                    DropWallXGroup.Enabled = True
                    Radio垂壁厚X1.Enabled = True
                    Radio垂壁厚X2.Enabled = True
                    Radio垂壁厚X3.Enabled = True
                    Radio垂壁厚X4.Enabled = True
                    Radio垂壁厚X5.Enabled = True
                    Radio垂壁厚X6.Enabled = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 1 Then
                        Radio垂壁厚X1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 2 Then
                        Radio垂壁厚X2.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 3 Then
                        Radio垂壁厚X3.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 4 Then
                        Radio垂壁厚X4.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 5 Then
                        Radio垂壁厚X5.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 17)) = 6 Then
                        Radio垂壁厚X6.Checked = True
                    End If
                End If

                ' Column 16 drives Radio垂壁LX1 and Radio垂壁LX2 the same way column 17 drives the
                ' thickness radios, and it again reads the X3 state set above.
                If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 0 Then
                    Radio垂壁LX1.Enabled = False
                    Radio垂壁LX2.Enabled = False
                    If Radio垂腰壁X3.Checked = True Then
                        DropWallXLGroup.Enabled = False
                    Else
                        DropWallXLGroup.Enabled = True
                    End If
                Else
                    DropWallXLGroup.Enabled = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 1 Then
                        ' Column 16 codes 1 and 2 pick LX1 and LX2. Any other non-zero code
                        ' enables the group but checks neither.
                        Radio垂壁LX1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 2 Then
                        Radio垂壁LX2.Checked = True
                    End If
                End If

                ' The Y direction follows the X rules, using columns 22, 24 and 23 in place of 15,
                ' 17 and 16.
                If Val(SharedState.CadData(SharedState.WWorkLine, 22)) = 1 Then
                    Radio垂腰壁Y1.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 22)) = 2 Then
                    Radio垂腰壁Y2.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 22)) = 0 Then
                    Radio垂腰壁Y3.Checked = True
                End If

                ' The same order rule applies to Y. Radio垂腰壁Y3 must be set from column 22 before
                ' columns 24 and 23 are tested.
                If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 0 Then
                    Radio垂壁厚Y1.Enabled = False
                    Radio垂壁厚Y2.Enabled = False
                    Radio垂壁厚Y3.Enabled = False
                    Radio垂壁厚Y4.Enabled = False
                    Radio垂壁厚Y5.Enabled = False
                    Radio垂壁厚Y6.Enabled = False
                    If Radio垂腰壁Y3.Checked = True Then
                        DropWallYGroup.Enabled = False
                    Else
                        DropWallYGroup.Enabled = True
                    End If
                Else
                    DropWallYGroup.Enabled = True
                    Radio垂壁厚Y1.Enabled = True
                    Radio垂壁厚Y2.Enabled = True
                    Radio垂壁厚Y3.Enabled = True
                    Radio垂壁厚Y4.Enabled = True
                    Radio垂壁厚Y5.Enabled = True
                    Radio垂壁厚Y6.Enabled = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 1 Then
                        Radio垂壁厚Y1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 2 Then
                        Radio垂壁厚Y2.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 3 Then
                        Radio垂壁厚Y3.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 4 Then
                        Radio垂壁厚Y4.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 5 Then
                        Radio垂壁厚Y5.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 6 Then
                        Radio垂壁厚Y6.Checked = True
                    End If

                End If

                If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 0 Then
                    Radio垂壁LY1.Enabled = False
                    Radio垂壁LY2.Enabled = False
                    If Radio垂腰壁Y3.Checked = True Then
                        DropWallYLGroup.Enabled = False
                    Else
                        DropWallYLGroup.Enabled = True
                    End If
                Else
                    DropWallYLGroup.Enabled = True
                    If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 1 Then
                        Radio垂壁LY1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 2 Then
                        Radio垂壁LY2.Checked = True
                    End If
                End If

                ' Focus moves to Button終了 once per new point, inside the guard.
                Button終了.Focus()
            End If
        ElseIf SharedState.WorkSentakuSyile = 4 Then
            ' Mode 4 handles only vertical and horizontal selections. For any other shape every
            ' base radio stays hidden and the size controls keep their last state, so the stored
            ' point always fails the check and ano8 resets it to 0. Unlike the other line modes,
            ' the centre radio is not disabled here.
            If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then
                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(1) = SharedState.WWCoordX2
                _firstRowValues(2) = SharedState.WWCoordY1
                _firstRowValues(3) = SharedState.WWCoordY2

                ' Mode 4 also refreshes the overlay once per change, before the radios are
                ' rebuilt.
                RefreshOverlay()
                RadioBaseLu.visible = False
                RadioBaseLm.visible = False
                RadioBaseLd.visible = False
                RadioBaseCu.visible = False
                RadioBaseCm.visible = False
                RadioBaseCd.visible = False
                RadioBaseRu.visible = False
                RadioBaseRm.visible = False
                RadioBaseRd.visible = False
                ' The vertical and horizontal layouts here leave Button3, Button6, Label2, Label3,
                ' Text斜め軸長 and the diagonal change box untouched. Mode 4 computes no length
                ' either.
                If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                    RadioBaseCu.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseCd.visible = True
                    TextXDirectionLength.Enabled = False
                    TextYDirectionLength.Enabled = True
                    TextXDirectionChange.Enabled = False
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = True
                    TextYDirectionChange.Text = Messages.idb()
                    ' A vertical selection in mode 4 enables only the Y boxes, together with
                    ' Button2 and Button5.
                    Button1.Enabled = False
                    Button2.Enabled = True
                    Button4.Enabled = False
                    Button5.Enabled = True

                ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then

                    ' Worked case: (0, 0) to (3640, 0) shows Lm, Cm and Rm, enables the X boxes
                    ' with Button1 and Button4, and disables the Y side.
                    RadioBaseCm.visible = True
                    RadioBaseLm.visible = True
                    RadioBaseRm.visible = True
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = False

                    TextXDirectionChange.Enabled = True
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = False
                    TextYDirectionChange.Text = Messages.idb()

                    Button1.Enabled = True
                    Button2.Enabled = False

                    Button4.Enabled = True
                    Button5.Enabled = False

                End If

                ' Same check as in mode 1, but a point that fails it falls to ano8.
                If SharedState.Kijunten <> TypeKijunten.CenterCenter Then
                    If SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.Enabled = False Then

                    ElseIf SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.visible = False Then
                    Else
                        ' A code whose radio is both enabled and visible keeps its value, for
                        ' example 3 (Lm) on a horizontal selection.
                        GoTo ano9
                    End If
                End If
' This label is also reached directly when Kijunten is already 0, because the check is skipped for
' the centre. The result is the same centre value.
ano8:
                ' The default in mode 4 is the centre (0), not an end point as in the other line
                ' modes.
                SharedState.Kijunten = TypeKijunten.CenterCenter
                RadioBaseCm.Checked = True
                GoTo ano10

' Only the GoTo inside the check reaches this label, because ano8 jumps past it.
ano9:
                If SharedState.Kijunten = TypeKijunten.LeftUpper Then
                    RadioBaseLu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftCenter Then
                    RadioBaseLm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftDown Then
                    RadioBaseLd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterUpper Then
                    RadioBaseCu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                    RadioBaseCm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterDown Then
                    RadioBaseCd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightUpper Then
                    RadioBaseRu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightCenter Then
                    RadioBaseRm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightDown Then
                    RadioBaseRd.Checked = True
                End If
ano10:

                Button終了.Focus()

            End If
        ElseIf SharedState.WorkSentakuSyile = 11 Then
            ' Mode 11 detects a new selection by row index (_itemThree) rather than by
            ' coordinates.
            If _itemThree <> SharedState.WWorkLine Then
                ' For type 12, both groups are disabled and every radio is unchecked and
                ' uncoloured, so nothing from the previous element remains.
                If SharedState.CadData(SharedState.WWorkLine, 0) = 12 Then
                    Group火打梁.Enabled = False
                    Group水平構面.Enabled = False
                    Radio火打19.Checked = False
                    Radio火打20.Checked = False
                    Radio火打21.Checked = False
                    Radio火打22.Checked = False
                    Radio火打23.Checked = False
                    Radio火打24.Checked = False
                    Radio火打25.Checked = False
                    Radio火打26.Checked = False
                    Radio火打27.Checked = False
                    Radio火打無.Checked = False
                    Radio面材1.Checked = False
                    Radio面材2.Checked = False
                    Radio面材3.Checked = False
                    Radio面材4.Checked = False
                    Radio面材5.Checked = False
                    Radio面材6.Checked = False
                    Radio面材7.Checked = False
                    Radio面材8.Checked = False
                    Radio面材9.Checked = False
                    Radio面材10.Checked = False
                    Radio面材11.Checked = False
                    Radio面材12.Checked = False
                    Radio面材13.Checked = False
                    Radio面材14.Checked = False
                    Radio面材15.Checked = False
                    Radio面材16.Checked = False
                    Radio面材17.Checked = False
                    Radio面材18.Checked = False
                    Radio面材0.Checked = False

                    Radio面材31.Checked = False
                    Radio面材32.Checked = False
                    Radio面材33.Checked = False
                    Radio面材34.Checked = False
                    Radio面材35.Checked = False

                    Radio火打19.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打20.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打21.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打22.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打23.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打24.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打25.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打26.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打27.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio火打無.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材1.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材2.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材3.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材4.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材5.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材6.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材7.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材8.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材9.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材10.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材11.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材12.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材13.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材14.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材15.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材16.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材17.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材18.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材0.BackColor = Color.FromKnownColor(KnownColor.Control)

                    Radio面材31.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材32.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材33.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材34.BackColor = Color.FromKnownColor(KnownColor.Control)
                    Radio面材35.BackColor = Color.FromKnownColor(KnownColor.Control)

                    Label火打面積.Text = ""
                    Label火打面積1.Text = ""
                    Label火打面積2.Text = ""

                ElseIf SharedState.CadData(SharedState.WWorkLine, 0) = 13 Then

                    ' A type-13 row enables both groups. It loads column 12 into the 火打 radios,
                    ' column 10 into the 面材 radios and column 11 into the area labels.
                    Group火打梁.Enabled = True
                    Group水平構面.Enabled = True
                    ' Column 12 codes below 17 and code 26 select 火打無. Codes 17 to 25 select 火打19
                    ' to 火打27 (code + 2), so 20 selects 火打22. Codes above 26 leave the previous
                    ' radio.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 12)) < 17 Then
                        Radio火打無.Checked = True


                    Else
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 17 Then
                            Radio火打19.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 18 Then
                            Radio火打20.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 19 Then
                            Radio火打21.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 20 Then
                            Radio火打22.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 21 Then
                            Radio火打23.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 22 Then
                            Radio火打24.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 23 Then
                            Radio火打25.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 24 Then
                            Radio火打26.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 25 Then
                            Radio火打27.Checked = True
                        End If
                        If Val(SharedState.CadData(SharedState.WWorkLine, 12)) = 26 Then
                            Radio火打無.Checked = True
                        End If

                    End If

                    ' Column 10 codes 1 to 18 select 面材1 to 面材18, 19 selects 面材0, and 20 to 24
                    ' select 面材31 to 面材35. Other codes leave the previous radio.
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 1 Then
                        ' Each code is compared exactly, so a fractional cell such as 3.5 checks
                        ' none of the 面材 radios.
                        Radio面材1.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 2 Then
                        Radio面材2.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 3 Then
                        Radio面材3.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 4 Then
                        Radio面材4.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 5 Then
                        Radio面材5.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 6 Then
                        Radio面材6.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 7 Then
                        Radio面材7.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 8 Then
                        Radio面材8.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 9 Then
                        Radio面材9.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 10 Then
                        Radio面材10.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 11 Then
                        Radio面材11.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 12 Then
                        Radio面材12.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 13 Then
                        Radio面材13.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 14 Then
                        Radio面材14.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 15 Then
                        Radio面材15.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 16 Then
                        Radio面材16.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 17 Then
                        Radio面材17.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 18 Then
                        Radio面材18.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 19 Then
                        Radio面材0.Checked = True
                    End If

                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 20 Then
                        Radio面材31.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 21 Then
                        Radio面材32.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 22 Then
                        Radio面材33.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 23 Then
                        Radio面材34.Checked = True
                    End If
                    If Val(SharedState.CadData(SharedState.WWorkLine, 10)) = 24 Then
                        Radio面材35.Checked = True
                    End If

                    ' Column 11 is parsed with Val and shown through the ieo() format. This
                    ' formatted text is parsed again below for the per-unit value.
                    Label火打面積.Text = Format((Val(SharedState.CadData(SharedState.WWorkLine, 11))), Messages.ieo())


                    ' A count of 0 blanks the per-unit value below instead of dividing.
                    Label火打面積1.Text = SharedState.HiutiSeinoMCount
                    If SharedState.HiutiSeinoMCount = 0 Then
                        Label火打面積2.Text = ""
                    Else
                        ' The quotient is taken from the label text as formatted, not from column
                        ' 11. For example, 12.0 over a count of 4 gives 3.0.
                        Label火打面積2.Text = Format(Val(Label火打面積.Text) / SharedState.HiutiSeinoMCount, Messages.ieo())
                    End If
                End If
                ' Set after either type branch, so an unrelated row type is also skipped until the
                ' selected row changes.
                _itemThree = SharedState.WWorkLine
                ' Focus moves once per new row index, inside the guard.
                Button終了.Focus()
            End If

        ElseIf SharedState.WorkSentakuSyile = 2 And SharedState.WorkStyle = 6 Then

            ' Mode 2 under WorkStyle 6 refreshes the grid-line label on every tick, with no change
            ' guard. It ends with Exit Sub, so no base-point marker is drawn.
            If SharedState.SinWorkLine > 0 Then

                ' SinData column 0 gives the direction: 1 uses the X labelling setting and prefix,
                ' 2 the Y ones. When the default-label menu item is checked, it overrides both
                ' label modes.
                If SharedState.SinData(SharedState.SinWorkLine, 0) = 1 Then
                    If My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then

                        ' Default labelling joins the ist() prefix to SinData column 9 as stored.
                        yukaz = Messages.ist() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    ElseIf SharedState.XAxisLabel = 0 Then
                        yukaz = Messages.ist() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    ElseIf SharedState.XAxisLabel = 3 Then
                        ' Label mode 3 shows column 9 on its own, with no prefix.
                        yukaz = SharedState.SinData(SharedState.SinWorkLine, 9)
                    Else
                        ' AxisDirection and AxisNameNumber are set before JikumeiHenko runs, and
                        ' the text is read from JikuNameHen afterwards.
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = SharedState.SinData(SharedState.SinWorkLine, 9)

                        SharedState.JikumeiHenko()
                        yukaz = SharedState.JikuNameHen
                    End If
                    ' The label is written on every tick in this mode, even when its text has not
                    ' changed.
                    Label通り芯元.Text = yukaz
                ElseIf SharedState.SinData(SharedState.SinWorkLine, 0) = 2 Then
                    If My.Forms.maincad.デフォルトToolStripMenuItem.Checked = True Then
                        ' The Y direction mirrors the X branch, using the isu() prefix, YAxisLabel
                        ' and AxisDirection 2.
                        yukaz = Messages.isu() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    ElseIf SharedState.YAxisLabel = 0 Then
                        yukaz = Messages.isu() & SharedState.SinData(SharedState.SinWorkLine, 9)
                    ElseIf SharedState.YAxisLabel = 3 Then
                        yukaz = SharedState.SinData(SharedState.SinWorkLine, 9)
                    Else
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.SinData(SharedState.SinWorkLine, 9)
                        SharedState.JikumeiHenko()
                        yukaz = SharedState.JikuNameHen
                    End If
                    Label通り芯元.Text = yukaz
                End If
            Else
                ' With no grid line selected, both the source label and the custom name box are
                ' cleared.
                Label通り芯元.Text = ""
                ' Text任意軸名 is cleared only when no grid line is selected. While a line is
                ' selected, it is left as typed.
                Text任意軸名.Text = ""
            End If
            Exit Sub

        ElseIf SharedState.WorkSentakuSyile = 12 Then
            ' Mode 12 follows the mode-1 line layout, except that the centre radio is grey rather
            ' than dark grey and Label性能壁倍率 is left alone.
            If _firstRowValues(0) <> SharedState.WWCoordX1 Or _firstRowValues(1) <> SharedState.WWCoordX2 Or _firstRowValues(2) <> SharedState.WWCoordY1 Or _firstRowValues(3) <> SharedState.WWCoordY2 Then
                _firstRowValues(0) = SharedState.WWCoordX1
                _firstRowValues(1) = SharedState.WWCoordX2
                _firstRowValues(2) = SharedState.WWCoordY1
                _firstRowValues(3) = SharedState.WWCoordY2

                ' As in the other line modes, RefreshOverlay runs once per change, before the
                ' radios are rebuilt.
                RefreshOverlay()
                RadioBaseLu.visible = False
                RadioBaseLm.visible = False
                RadioBaseLd.visible = False
                RadioBaseCu.visible = False
                RadioBaseCm.visible = False
                RadioBaseCd.visible = False
                RadioBaseRu.visible = False
                RadioBaseRm.visible = False
                RadioBaseRd.visible = False
                RadioBaseCm.Enabled = False
                RadioBaseCm.BackColor = Color.Gray
                If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                    RadioBaseCu.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseCd.visible = True
                    TextYDirectionLength.Enabled = True
                    TextXDirectionLength.Enabled = False
                    Text斜め軸長.Enabled = False
                    TextXDirectionChange.Enabled = False
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = True
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = False
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = False
                    Button2.Enabled = True
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Button5.Enabled = True
                    Button6.Enabled = False
                    Label2.Enabled = False
                    Label3.Enabled = True
                    Label6.Enabled = True

                ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                    RadioBaseLm.visible = True
                    RadioBaseCm.visible = True
                    RadioBaseRm.visible = True
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = False
                    Text斜め軸長.Enabled = False
                    TextXDirectionChange.Enabled = True
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = False
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = False
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = True
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = True
                    Button5.Enabled = False
                    Button6.Enabled = False
                    Label2.Enabled = True
                    Label3.Enabled = False
                    Label6.Enabled = True
                Else
                    If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            RadioBaseLd.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRu.visible = True
                        Else
                            RadioBaseLu.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRd.visible = True
                        End If
                    ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            RadioBaseLu.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRd.visible = True
                        Else
                            RadioBaseLd.visible = True
                            RadioBaseCm.visible = True
                            RadioBaseRu.visible = True
                        End If
                    End If
                    TextXDirectionLength.Enabled = True
                    TextYDirectionLength.Enabled = True
                    Text斜め軸長.Enabled = True
                    TextXDirectionChange.Enabled = True
                    TextXDirectionChange.Text = Messages.idb()
                    TextYDirectionChange.Enabled = True
                    TextYDirectionChange.Text = Messages.idb()
                    Text斜め軸増減.Enabled = True
                    Text斜め軸増減.Text = Messages.idb()
                    Button1.Enabled = True
                    Button2.Enabled = True
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button6.Enabled = True
                    Label2.Enabled = True
                    Label3.Enabled = True
                    Label6.Enabled = True

                End If
                ' Same one-decimal truncated length as in mode 1, stored in the same
                ' _diagonalLength field.
                Me._diagonalLength = Fix((Sqrt(NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordX1 - SharedState.WWCoordX2}, Nothing, Nothing, Nothing) ^ 2 + NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.WWCoordY1 - SharedState.WWCoordY2}, Nothing, Nothing, Nothing) ^ 2) + 0.01) * 10) / 10
                _itemSeven = SharedState.WWCoordX2 - SharedState.WWCoordX1
                _itemEight = SharedState.WWCoordY2 - SharedState.WWCoordY1
                Text斜め軸長.Text = Format(_diagonalLength, Messages.idb())

                If _itemSeven = 0 Or _itemEight = 0 Or _diagonalLength = 0 Then


                    Button7.Enabled = False
                    Label4.Enabled = False

                Else
                    Button7.Enabled = True
                    Label4.Enabled = True

                End If

                ' Same base-point check and defaults as in mode 1.
                If SharedState.Kijunten <> TypeKijunten.CenterCenter Then
                    If SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.Enabled = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.Enabled = False Then

                    ElseIf SharedState.Kijunten = TypeKijunten.LeftUpper And RadioBaseLu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftCenter And RadioBaseLm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.LeftDown And RadioBaseLd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterUpper And RadioBaseCu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.CenterDown And RadioBaseCd.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightUpper And RadioBaseRu.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightCenter And RadioBaseRm.visible = False Then
                    ElseIf SharedState.Kijunten = TypeKijunten.RightDown And RadioBaseRd.visible = False Then
                    Else
                        GoTo ano12
                    End If
                End If
' The defaults match ano1 in mode 1: 1 for vertical, 3 for horizontal, and the slope's right-hand
' end for a diagonal.
ano11:
                If SharedState.WWCoordX1 = SharedState.WWCoordX2 Then
                    SharedState.Kijunten = TypeKijunten.CenterUpper
                    RadioBaseCu.Checked = True
                ElseIf SharedState.WWCoordY1 = SharedState.WWCoordY2 Then
                    SharedState.Kijunten = TypeKijunten.LeftCenter
                    RadioBaseLm.Checked = True
                Else
                    If SharedState.WWCoordY1 < SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                SharedState.Kijunten = TypeKijunten.RightUpper
                                RadioBaseRu.Checked = True
                            End If
                        Else
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                SharedState.Kijunten = TypeKijunten.RightDown
                                RadioBaseRd.Checked = True
                            End If
                        End If
                    ElseIf SharedState.WWCoordY1 > SharedState.WWCoordY2 Then
                        If SharedState.WWCoordX1 < SharedState.WWCoordX2 Then
                            If SharedState.Kijunten <> TypeKijunten.RightDown And SharedState.Kijunten <> TypeKijunten.LeftUpper Then
                                SharedState.Kijunten = TypeKijunten.RightDown
                                RadioBaseRd.Checked = True
                            End If
                        Else
                            If SharedState.Kijunten <> TypeKijunten.RightUpper And SharedState.Kijunten <> TypeKijunten.LeftDown Then
                                SharedState.Kijunten = TypeKijunten.RightUpper
                                RadioBaseRu.Checked = True
                            End If
                        End If
                    End If
                End If
                GoTo ano13
ano12:
                If SharedState.Kijunten = TypeKijunten.LeftUpper Then
                    RadioBaseLu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftCenter Then
                    RadioBaseLm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.LeftDown Then
                    RadioBaseLd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterUpper Then
                    RadioBaseCu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterCenter Then
                    RadioBaseCm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.CenterDown Then
                    RadioBaseCd.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightUpper Then
                    RadioBaseRu.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightCenter Then
                    RadioBaseRm.Checked = True
                End If
                If SharedState.Kijunten = TypeKijunten.RightDown Then
                    RadioBaseRd.Checked = True
                End If
ano13:
                Button終了.Focus()
            End If

        Else
            ' Reached for any other mode, for mode 1 without a CadData row, and for mode 2 when
            ' WorkStyle is not 6.
            Group基準点.Enabled = False
            Group壁番号.Enabled = False
            Group大きさ.Enabled = False
            Group基準座標.Enabled = False
            Button設定.Enabled = False
        End If


        ' The marker is skipped for a Kaku3 selection in mode 0, for modes 3 and 11, and under
        ' WorkStyle 35. Otherwise it is drawn on every tick, outside any change guard.
        If SharedState.WorkSentakuSyile = 0 And SharedState.SentakuKaku3Count > 0 Then

        ElseIf SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 11 Then

        ElseIf SharedState.WorkStyle = TypeWorkStyle.StairView Then

        Else
            ' Index 1 holds the marker centre's X and index 2 its Y, both in drawing units.
            Dim ASCoord(2) As Integer
            ' RGB(0, 0, 255) packs the colour as an OLE value, and ColorTranslator.FromOle turns
            ' it into pure blue.
            Dim penPW As New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))

            ' Drawing through CreateGraphics is not retained: the next repaint of main_bord erases
            ' it, and the redraw on each tick puts it back.
            If _graphics IsNot Nothing Then _graphics.Dispose()
            ' A new Graphics is taken on every tick, so the transforms below start from the
            ' identity each time and do not accumulate.
            _graphics = My.Forms.maincad.main_bord.CreateGraphics
            ' The board size is read on every tick, so after main_bord is resized the origin moves
            ' on the next redraw.
            _canvasWidth = My.Forms.maincad.main_bord.Width
            _canvasHeight = My.Forms.maincad.main_bord.Height
            ' Moves the origin to the board centre, shifted by GentenX and GentenY as fractions of
            ' the board size. For example, a width of 800 with GentenX 0.1 puts x = 0 at 400 + 80
            ' = 480 pixels.
            _graphics.TranslateTransform(CSng((_canvasWidth / 2) + (_canvasWidth * SharedState.GentenX)), CSng((_canvasHeight / 2) + (_canvasHeight * SharedState.GentenY)))
            ' The negative Y scale makes y grow upwards. Sizes below are in drawing units, so a
            ' scaleFactor of 0.1 turns the 100-unit circle into 10 pixels and the 50-unit pen into
            ' 5.
            _graphics.ScaleTransform(CSng(SharedState.scaleFactor), CSng(-SharedState.scaleFactor))


            ' The marker follows the base-coordinate text boxes, not SharedState. Empty text reads
            ' as 0, and Int rounds down, so −2.5 becomes −3.
            ASCoord(1) = Int(Val(TextXCoordBase.Text))
            ' A value outside the Integer range makes this assignment throw an OverflowException.
            ASCoord(2) = Int(Val(TextYCoordBase.Text))

            penPW.Width = 50.0!
            ' The box is offset by half its size so the 100-unit circle is centred on the base
            ' point. No marker is drawn while KaitenChk is True.
            If SharedState.KaitenChk = False Then _graphics.DrawEllipse(penPW, ASCoord(1) - 50, ASCoord(2) - 50, 100, 100)
            ' The pen is created and disposed on every drawing tick. The Graphics is kept in
            ' _graphics and disposed only at the start of the next drawing tick.
            penPW.Dispose()


        End If
    End Sub

End Class
End Namespace
