' Two routines on the main form prepare for and open the attribute editing form. The selection
' variant runs only when WorkStyle is not 35. It copies coordinates and attribute values for the
' current pick from StructuralCalc.SharedState into SelectionValues, chosen by WorkSentakuSyile,
' and returns early when the pick is unusable. Both routines then disable the menus, both group
' boxes and ToolStrip1, and show AttributeEditForm without blocking. In WorkStyle 35 they clear
' drawFlag. Otherwise only the selection variant starts Timer1.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    'ΰΪΣΠ
    Private Sub OpenAttributeEditorWithSelection()
        'ͺ³Τ΢ΌΈ»ήΜΫ²ΞζΝΈ°Ρ­

        If StructuralCalc.SharedState.WorkStyle <> 35 Then
            ' When WorkStyle is 35 this whole block is skipped, so SelectionValues keep their
            ' earlier contents and the editor opens without any selection check.
            If StructuralCalc.SharedState.WorkSentakuSyile = 1 Then '___________________________LL¨LL_____________

                ' WWorkLine indexes a row of CadData, and 0 makes the method return before any
                ' control is disabled or the editor opens.
                If StructuralCalc.SharedState.WWorkLine = 0 Then
                    Exit Sub
                End If
                ' Slots 0 to 3 hold X1, X2, Y1 and Y2 in that order, with both X values before the
                ' Y values, and the branches below follow the same layout.
                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2

                ' Slots 4 to 6 take columns 9, 10 and 11 of the picked CadData row.
                SelectionValues(4) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 9)
                SelectionValues(5) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10)
                SelectionValues(6) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 11)

            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 0 Then '___________________________RRυRR_____________

                ' The empty Then branch lets a row whose column 0 equals 1 through even with no
                ' corner counts. Otherwise at least one of SentakuKaku4Count or SentakuKaku3Count
                ' must be nonzero.
                If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 0) = 1 Then

                ElseIf StructuralCalc.SharedState.SentakuKaku4Count = 0 And StructuralCalc.SharedState.SentakuKaku3Count = 0 Then
                    Exit Sub
                End If

                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2

                ' In this mode slots 4 to 6 come from the shared fields Situmei, FloorAttribute
                ' and SitumeiHyoji, not from a CadData row.
                SelectionValues(4) = StructuralCalc.SharedState.Situmei
                SelectionValues(5) = StructuralCalc.SharedState.FloorAttribute
                SelectionValues(6) = StructuralCalc.SharedState.SitumeiHyoji


            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 6 Then '___________________________KKKKK_____________

                If StructuralCalc.SharedState.SentakuKaku4Count = 0 And StructuralCalc.SharedState.SentakuKaku3Count = 0 Then
                    Exit Sub
                End If
                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2

                ' Only slot 4 is written here, so slots 5 and 6 retain whatever an earlier
                ' selection left.
                SelectionValues(4) = StructuralCalc.SharedState.KoyaTakasa

            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 3 Then '___________________________XXXXX_____________

                If StructuralCalc.SharedState.WWorkLine = 0 Then
                    Exit Sub
                End If
                ' Mode 3 writes only slots 0 and 2 (X1 and Y1), so slots 1 and 3 keep their
                ' previous values.
                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1

                ' Slot 4 is refreshed only when column 0 of the row is 400. For any other value it
                ' keeps its earlier content.
                If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 0) = 400 Then '' W  yΨ°θ³·
                    SelectionValues(4) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 11) '' W  yΨ°θ³·
                End If

            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 4 Then '___________________________YYYYY_____________

                If StructuralCalc.SharedState.WWorkLine = 0 Then
                    Exit Sub
                End If
                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2

            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 11 Then '___________________________^^^^^_____________

                If StructuralCalc.SharedState.WWorkLine = 0 Then
                    Exit Sub
                End If
                ' For type 12 the coordinates and column 9 are copied. For type 13 only slot 4 is
                ' set, from column 10, and the coordinates stay untouched. Any other type opens
                ' the editor with no slot changed.
                If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 0) = 12 Then '' ^s¨Θ{
                    SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                    SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                    SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                    SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2
                    SelectionValues(4) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 9)
                ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 0) = 13 Then '' ­αΪς³
                    SelectionValues(4) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10)
                End If
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 12 Then '___________________________θΎςΛͺΪ´Σ_____________
                If StructuralCalc.SharedState.WWorkLine = 0 Then
                    Exit Sub
                End If
                SelectionValues(0) = StructuralCalc.SharedState.WWCoordX1
                SelectionValues(1) = StructuralCalc.SharedState.WWCoordX2
                SelectionValues(2) = StructuralCalc.SharedState.WWCoordY1
                SelectionValues(3) = StructuralCalc.SharedState.WWCoordY2
            Else
                ' A WorkSentakuSyile value not handled above returns before any UI is disabled.
                Exit Sub
            End If

        End If '' Κέ³ΟήΦήΕ ΢Ε°ΔΠάΘ« ͺΡΑζΝ ... DWGΜΗά^ΜΪ°½¨ǬͺΕ½ή

        ''____________________________________________________________
        ''ΟΈ‘ΦΐΣ°δ° ΙΐΥΘ άάήΝ

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Disabling the menus, group boxes and tool strip stops further picks in the main form
        ' while the editor works from the shared selection state.
        GroupBox1.Enabled = False ''ΰΪΣΠ

        GroupBox2.Enabled = False '' °»¬Μ°¬UP® 

        ToolStrip1.Enabled = False

        If StructuralCalc.SharedState.WorkStyle <> 35 Then

            ' Timer1 starts with a 500 ms interval, so its ticks run twice a second while the
            ' editor is open.
            Timer1.Enabled = True
            Timer1.Interval = 500
        Else

            ' In WorkStyle 35 no timer is started. drawFlag is cleared instead.
            StructuralCalc.SharedState.drawFlag = False
        End If


        ' Show is modeless, so this method returns at once and the disabled controls are what keep
        ' the main form from being used.
        My.Forms.AttributeEditForm.Show()


    End Sub
    'ΰΪΣΠ
    Private Sub OpenAttributeEditorReadOnly()
        ' ZokuseiHensyuChk is reset to 0 before opening. Unlike the selection variant,
        ' SelectionValues are not filled and the WorkStyle check is not used as a gate.
        StructuralCalc.SharedState.ZokuseiHensyuChk = 0
        ' ΰΪΣΠ
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False ''ΰΪΣΠ

        GroupBox2.Enabled = False '' °»¬Μ°¬UP® 

        ToolStrip1.Enabled = False

        ' Only WorkStyle 35 clears drawFlag here, and no timer is started in either case.
        If StructuralCalc.SharedState.WorkStyle = 35 Then
            StructuralCalc.SharedState.drawFlag = False
        End If


        ' The same default AttributeEditForm instance from My.Forms is shown as in the selection
        ' variant.
        My.Forms.AttributeEditForm.Show()


    End Sub


End Class
End Namespace
