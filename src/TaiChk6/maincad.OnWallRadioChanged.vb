' Keeps one of forty wall-spec radio buttons visibly marked and records its row number, and in
' copy mode turns that number into the source start, source end or destination start label. Every
' CheckedChanged from the forty radios runs the single handler below, which clears all highlights,
' marks the checked radio and sets the shared PreviousRow. When IsCopyMode is on, the checked one
' of Radio壁複元初, Radio壁複元後 or Radio壁複先初 decides which label receives the selection. A source range
' whose start would exceed its end is rejected: both labels are restored from _hitCount and
' _missCount, and a radio is re-checked, which raises CheckedChanged and runs this handler again.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "イベント"
    ''' <summary>
    ''' Runs for the radio that becomes checked and also for the one that becomes unchecked, so one
    ''' click can run it twice; the body derives everything from the radios' current Checked state
    ''' and PreviousRow, except the destination branch, which reads sender.
    ''' </summary>
    Private Sub OnWallRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Radio壁複仕様01.CheckedChanged, Radio壁複仕様02.CheckedChanged, Radio壁複仕様03.CheckedChanged, Radio壁複仕様04.CheckedChanged,
        Radio壁複仕様05.CheckedChanged, Radio壁複仕様06.CheckedChanged, Radio壁複仕様07.CheckedChanged, Radio壁複仕様08.CheckedChanged,
        Radio壁複仕様09.CheckedChanged, Radio壁複仕様10.CheckedChanged, Radio壁複仕様11.CheckedChanged, Radio壁複仕様12.CheckedChanged,
        Radio壁複仕様13.CheckedChanged, Radio壁複仕様14.CheckedChanged, Radio壁複仕様15.CheckedChanged, Radio壁複仕様16.CheckedChanged,
        Radio壁複仕様17.CheckedChanged, Radio壁複仕様18.CheckedChanged, Radio壁複仕様19.CheckedChanged, Radio壁複仕様20.CheckedChanged,
        Radio壁複仕様A.CheckedChanged,
        Radio壁複仕様B.CheckedChanged, Radio壁複仕様C.CheckedChanged, Radio壁複仕様D.CheckedChanged, Radio壁複仕様E.CheckedChanged,
        Radio壁複仕様F.CheckedChanged,
        Radio壁複仕様G.CheckedChanged, Radio壁複仕様H.CheckedChanged, Radio壁複仕様I.CheckedChanged, Radio壁複仕様J.CheckedChanged,
        Radio壁複仕様K.CheckedChanged,
        Radio壁複仕様L.CheckedChanged, Radio壁複仕様M.CheckedChanged, Radio壁複仕様N.CheckedChanged, Radio壁複仕様O.CheckedChanged,
        Radio壁複仕様P.CheckedChanged,
        Radio壁複仕様Q.CheckedChanged, Radio壁複仕様R.CheckedChanged, Radio壁複仕様S.CheckedChanged, Radio壁複仕様T.CheckedChanged
        ' Clearing all forty styles first means a radio that lost its check cannot stay
        ' highlighted; the If chain below then marks at most one radio.
        Radio壁複仕様01.FlatStyle = FlatStyle.Standard
        Radio壁複仕様02.FlatStyle = FlatStyle.Standard
        Radio壁複仕様03.FlatStyle = FlatStyle.Standard
        Radio壁複仕様04.FlatStyle = FlatStyle.Standard
        Radio壁複仕様05.FlatStyle = FlatStyle.Standard
        Radio壁複仕様06.FlatStyle = FlatStyle.Standard
        Radio壁複仕様07.FlatStyle = FlatStyle.Standard
        Radio壁複仕様08.FlatStyle = FlatStyle.Standard
        Radio壁複仕様09.FlatStyle = FlatStyle.Standard
        Radio壁複仕様10.FlatStyle = FlatStyle.Standard
        Radio壁複仕様11.FlatStyle = FlatStyle.Standard
        Radio壁複仕様12.FlatStyle = FlatStyle.Standard
        Radio壁複仕様13.FlatStyle = FlatStyle.Standard
        Radio壁複仕様14.FlatStyle = FlatStyle.Standard
        Radio壁複仕様15.FlatStyle = FlatStyle.Standard
        Radio壁複仕様16.FlatStyle = FlatStyle.Standard
        Radio壁複仕様17.FlatStyle = FlatStyle.Standard
        Radio壁複仕様18.FlatStyle = FlatStyle.Standard
        Radio壁複仕様19.FlatStyle = FlatStyle.Standard
        Radio壁複仕様20.FlatStyle = FlatStyle.Standard
        Radio壁複仕様A.FlatStyle = FlatStyle.Standard
        Radio壁複仕様B.FlatStyle = FlatStyle.Standard
        Radio壁複仕様C.FlatStyle = FlatStyle.Standard
        Radio壁複仕様D.FlatStyle = FlatStyle.Standard
        Radio壁複仕様E.FlatStyle = FlatStyle.Standard
        Radio壁複仕様F.FlatStyle = FlatStyle.Standard
        Radio壁複仕様G.FlatStyle = FlatStyle.Standard
        Radio壁複仕様H.FlatStyle = FlatStyle.Standard
        Radio壁複仕様I.FlatStyle = FlatStyle.Standard
        Radio壁複仕様J.FlatStyle = FlatStyle.Standard
        Radio壁複仕様K.FlatStyle = FlatStyle.Standard
        Radio壁複仕様L.FlatStyle = FlatStyle.Standard
        Radio壁複仕様M.FlatStyle = FlatStyle.Standard
        Radio壁複仕様N.FlatStyle = FlatStyle.Standard
        Radio壁複仕様O.FlatStyle = FlatStyle.Standard
        Radio壁複仕様P.FlatStyle = FlatStyle.Standard
        Radio壁複仕様Q.FlatStyle = FlatStyle.Standard
        Radio壁複仕様R.FlatStyle = FlatStyle.Standard
        Radio壁複仕様S.FlatStyle = FlatStyle.Standard
        Radio壁複仕様T.FlatStyle = FlatStyle.Standard
        ' The chain stops at the first checked radio in declaration order, and PreviousRow follows
        ' that order, so radios 01 to 20 give rows 1 to 20 and A to T give rows 21 to 40. If no
        ' radio is checked, PreviousRow keeps its last value.
        If Radio壁複仕様01.Checked Then
            Radio壁複仕様01.FlatStyle = FlatStyle.Popup
            PreviousRow = 1
        ElseIf Radio壁複仕様02.Checked Then
            Radio壁複仕様02.FlatStyle = FlatStyle.Popup
            PreviousRow = 2
        ElseIf Radio壁複仕様03.Checked Then
            Radio壁複仕様03.FlatStyle = FlatStyle.Popup
            PreviousRow = 3
        ElseIf Radio壁複仕様04.Checked Then
            Radio壁複仕様04.FlatStyle = FlatStyle.Popup
            PreviousRow = 4
        ElseIf Radio壁複仕様05.Checked Then
            Radio壁複仕様05.FlatStyle = FlatStyle.Popup
            PreviousRow = 5
        ElseIf Radio壁複仕様06.Checked Then
            Radio壁複仕様06.FlatStyle = FlatStyle.Popup
            PreviousRow = 6
        ElseIf Radio壁複仕様07.Checked Then
            Radio壁複仕様07.FlatStyle = FlatStyle.Popup
            PreviousRow = 7
        ElseIf Radio壁複仕様08.Checked Then
            Radio壁複仕様08.FlatStyle = FlatStyle.Popup
            PreviousRow = 8
        ElseIf Radio壁複仕様09.Checked Then
            Radio壁複仕様09.FlatStyle = FlatStyle.Popup
            PreviousRow = 9
        ElseIf Radio壁複仕様10.Checked Then
            Radio壁複仕様10.FlatStyle = FlatStyle.Popup
            PreviousRow = 10
        ElseIf Radio壁複仕様11.Checked Then
            Radio壁複仕様11.FlatStyle = FlatStyle.Popup
            PreviousRow = 11
        ElseIf Radio壁複仕様12.Checked Then
            Radio壁複仕様12.FlatStyle = FlatStyle.Popup
            PreviousRow = 12
        ElseIf Radio壁複仕様13.Checked Then
            Radio壁複仕様13.FlatStyle = FlatStyle.Popup
            PreviousRow = 13
        ElseIf Radio壁複仕様14.Checked Then
            Radio壁複仕様14.FlatStyle = FlatStyle.Popup
            PreviousRow = 14
        ElseIf Radio壁複仕様15.Checked Then
            Radio壁複仕様15.FlatStyle = FlatStyle.Popup
            PreviousRow = 15
        ElseIf Radio壁複仕様16.Checked Then
            Radio壁複仕様16.FlatStyle = FlatStyle.Popup
            PreviousRow = 16
        ElseIf Radio壁複仕様17.Checked Then
            Radio壁複仕様17.FlatStyle = FlatStyle.Popup
            PreviousRow = 17
        ElseIf Radio壁複仕様18.Checked Then
            Radio壁複仕様18.FlatStyle = FlatStyle.Popup
            PreviousRow = 18
        ElseIf Radio壁複仕様19.Checked Then
            Radio壁複仕様19.FlatStyle = FlatStyle.Popup
            PreviousRow = 19
        ElseIf Radio壁複仕様20.Checked Then
            Radio壁複仕様20.FlatStyle = FlatStyle.Popup
            PreviousRow = 20
        ElseIf Radio壁複仕様A.Checked Then
            Radio壁複仕様A.FlatStyle = FlatStyle.Popup
            PreviousRow = 21
        ElseIf Radio壁複仕様B.Checked Then
            Radio壁複仕様B.FlatStyle = FlatStyle.Popup
            PreviousRow = 22
        ElseIf Radio壁複仕様C.Checked Then
            Radio壁複仕様C.FlatStyle = FlatStyle.Popup
            PreviousRow = 23
        ElseIf Radio壁複仕様D.Checked Then
            Radio壁複仕様D.FlatStyle = FlatStyle.Popup
            PreviousRow = 24
        ElseIf Radio壁複仕様E.Checked Then
            Radio壁複仕様E.FlatStyle = FlatStyle.Popup
            PreviousRow = 25
        ElseIf Radio壁複仕様F.Checked Then
            Radio壁複仕様F.FlatStyle = FlatStyle.Popup
            PreviousRow = 26
        ElseIf Radio壁複仕様G.Checked Then
            Radio壁複仕様G.FlatStyle = FlatStyle.Popup
            PreviousRow = 27
        ElseIf Radio壁複仕様H.Checked Then
            Radio壁複仕様H.FlatStyle = FlatStyle.Popup
            PreviousRow = 28
        ElseIf Radio壁複仕様I.Checked Then
            Radio壁複仕様I.FlatStyle = FlatStyle.Popup
            PreviousRow = 29
        ElseIf Radio壁複仕様J.Checked Then
            Radio壁複仕様J.FlatStyle = FlatStyle.Popup
            PreviousRow = 30
        ElseIf Radio壁複仕様K.Checked Then
            Radio壁複仕様K.FlatStyle = FlatStyle.Popup
            PreviousRow = 31
        ElseIf Radio壁複仕様L.Checked Then
            Radio壁複仕様L.FlatStyle = FlatStyle.Popup
            PreviousRow = 32
        ElseIf Radio壁複仕様M.Checked Then
            Radio壁複仕様M.FlatStyle = FlatStyle.Popup
            PreviousRow = 33
        ElseIf Radio壁複仕様N.Checked Then
            Radio壁複仕様N.FlatStyle = FlatStyle.Popup
            PreviousRow = 34
        ElseIf Radio壁複仕様O.Checked Then
            Radio壁複仕様O.FlatStyle = FlatStyle.Popup
            PreviousRow = 35
        ElseIf Radio壁複仕様P.Checked Then
            Radio壁複仕様P.FlatStyle = FlatStyle.Popup
            PreviousRow = 36
        ElseIf Radio壁複仕様Q.Checked Then
            Radio壁複仕様Q.FlatStyle = FlatStyle.Popup
            PreviousRow = 37
        ElseIf Radio壁複仕様R.Checked Then
            Radio壁複仕様R.FlatStyle = FlatStyle.Popup
            PreviousRow = 38
        ElseIf Radio壁複仕様S.Checked Then
            Radio壁複仕様S.FlatStyle = FlatStyle.Popup
            PreviousRow = 39
        ElseIf Radio壁複仕様T.Checked Then
            Radio壁複仕様T.FlatStyle = FlatStyle.Popup
            PreviousRow = 40
        End If
        ' Outside copy mode, the handler stops after highlighting and recording PreviousRow, and
        ' no label changes.
        If IsCopyMode = True Then
            ' Only one of the three copy-target radios is acted on per call, tested in this order,
            ' and the new row is written straight into that label before any check.
            If Radio壁複元初.Checked Then
                '始端
                Me.Label壁複元初.Text = PreviousRow
                ' Val reads each label numerically, giving 0 for text with no leading number, so
                ' rows compare as numbers: a start of 12 against an end of 9 gives 12 > 9 and is
                ' rejected, whereas comparing the strings "12" and "9" would not flag it.
                If Val(Me.Label壁複元初.Text) > Val(Me.Label壁複元後.Text) Then
                    ' The warning uses the start-specific message nve, and the end branch uses
                    ' nvg; both share the caption nvf.
                    MessageBox.Show(Messages.nve(), Messages.nvf(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Both labels are restored, not just the one that was edited, so the pair
                    ' shown after a rejection is always the _hitCount and _missCount pair.
                    Me.Label壁複元初.Text = _hitCount
                    Me.Label壁複元後.Text = _missCount
                    ' Re-checking the radio for the restored start raises CheckedChanged and
                    ' re-enters this handler. With Radio壁複元初 still checked, that call writes
                    ' _hitCount into the start label again, and it shows no second warning as long
                    ' as _hitCount does not exceed _missCount. Only values 1 to 20 re-check a
                    ' radio; any other value leaves the current radio checked while the labels
                    ' stay restored.
                    If _hitCount = 1 Then
                        Radio壁複仕様01.Checked = True
                    End If
                    If _hitCount = 2 Then
                        Radio壁複仕様02.Checked = True
                    End If
                    If _hitCount = 3 Then
                        Radio壁複仕様03.Checked = True
                    End If
                    If _hitCount = 4 Then
                        Radio壁複仕様04.Checked = True
                    End If
                    If _hitCount = 5 Then
                        Radio壁複仕様05.Checked = True
                    End If
                    If _hitCount = 6 Then
                        Radio壁複仕様06.Checked = True
                    End If
                    If _hitCount = 7 Then
                        Radio壁複仕様07.Checked = True
                    End If
                    If _hitCount = 8 Then
                        Radio壁複仕様08.Checked = True
                    End If
                    If _hitCount = 9 Then
                        Radio壁複仕様09.Checked = True
                    End If
                    If _hitCount = 10 Then
                        Radio壁複仕様10.Checked = True
                    End If
                    If _hitCount = 11 Then
                        Radio壁複仕様11.Checked = True
                    End If
                    If _hitCount = 12 Then
                        Radio壁複仕様12.Checked = True
                    End If
                    If _hitCount = 13 Then
                        Radio壁複仕様13.Checked = True
                    End If
                    If _hitCount = 14 Then
                        Radio壁複仕様14.Checked = True
                    End If
                    If _hitCount = 15 Then
                        Radio壁複仕様15.Checked = True
                    End If
                    If _hitCount = 16 Then
                        Radio壁複仕様16.Checked = True
                    End If
                    If _hitCount = 17 Then
                        Radio壁複仕様17.Checked = True
                    End If
                    If _hitCount = 18 Then
                        Radio壁複仕様18.Checked = True
                    End If
                    If _hitCount = 19 Then
                        Radio壁複仕様19.Checked = True
                    End If
                    If _hitCount = 20 Then
                        Radio壁複仕様20.Checked = True
                    End If
                End If
            ElseIf Radio壁複元後.Checked Then
                '終端
                Me.Label壁複元後.Text = PreviousRow
                ' Same numeric test as the start branch, now run after the end label changes: with
                ' the start at 5 and row 3 chosen as the end, 5 > 3 triggers the warning.
                If Val(Me.Label壁複元初.Text) > Val(Me.Label壁複元後.Text) Then
                    MessageBox.Show(Messages.nvg(), Messages.nvf(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' As in the start branch, both labels are reset together so a rejected end
                    ' cannot leave a mixed pair.
                    Me.Label壁複元初.Text = _hitCount
                    Me.Label壁複元後.Text = _missCount
                    ' The radio re-checked here follows _missCount, not _hitCount, because the end
                    ' is the value being edited. It re-enters the handler through CheckedChanged
                    ' the same way, and it too covers only values 1 to 20.
                    If _missCount = 1 Then
                        Radio壁複仕様01.Checked = True
                    End If
                    If _missCount = 2 Then
                        Radio壁複仕様02.Checked = True
                    End If
                    If _missCount = 3 Then
                        Radio壁複仕様03.Checked = True
                    End If
                    If _missCount = 4 Then
                        Radio壁複仕様04.Checked = True
                    End If
                    If _missCount = 5 Then
                        Radio壁複仕様05.Checked = True
                    End If
                    If _missCount = 6 Then
                        Radio壁複仕様06.Checked = True
                    End If
                    If _missCount = 7 Then
                        Radio壁複仕様07.Checked = True
                    End If
                    If _missCount = 8 Then
                        Radio壁複仕様08.Checked = True
                    End If
                    If _missCount = 9 Then
                        Radio壁複仕様09.Checked = True
                    End If
                    If _missCount = 10 Then
                        Radio壁複仕様10.Checked = True
                    End If
                    If _missCount = 11 Then
                        Radio壁複仕様11.Checked = True
                    End If
                    If _missCount = 12 Then
                        Radio壁複仕様12.Checked = True
                    End If
                    If _missCount = 13 Then
                        Radio壁複仕様13.Checked = True
                    End If
                    If _missCount = 14 Then
                        Radio壁複仕様14.Checked = True
                    End If
                    If _missCount = 15 Then
                        Radio壁複仕様15.Checked = True
                    End If
                    If _missCount = 16 Then
                        Radio壁複仕様16.Checked = True
                    End If
                    If _missCount = 17 Then
                        Radio壁複仕様17.Checked = True
                    End If
                    If _missCount = 18 Then
                        Radio壁複仕様18.Checked = True
                    End If
                    If _missCount = 19 Then
                        Radio壁複仕様19.Checked = True
                    End If
                    If _missCount = 20 Then
                        Radio壁複仕様20.Checked = True
                    End If
                End If
            ElseIf Radio壁複先初.Checked Then
                ' This branch reads the Tag of the radio that raised the event instead of
                ' PreviousRow, and sender is late-bound Object, so Tag is compared and converted
                ' at run time. Tags 21 to 40 each pick their own Messages text; any other Tag
                ' leaves Label壁複先初 unchanged.
                Select Case sender.Tag
                    Case 21
                        Me.Label壁複先初.Text = Messages.nvh()
                    Case 22
                        Me.Label壁複先初.Text = Messages.nvi()
                    Case 23
                        Me.Label壁複先初.Text = Messages.nvj()
                    Case 24
                        Me.Label壁複先初.Text = Messages.nvk()
                    Case 25
                        Me.Label壁複先初.Text = Messages.nvl()
                    Case 26
                        Me.Label壁複先初.Text = Messages.qjo()
                    Case 27
                        Me.Label壁複先初.Text = Messages.nvm()
                    Case 28
                        Me.Label壁複先初.Text = Messages.nvn()
                    Case 29
                        Me.Label壁複先初.Text = Messages.nvo()
                    Case 30
                        Me.Label壁複先初.Text = Messages.nvp()
                    Case 31
                        Me.Label壁複先初.Text = Messages.nvq()
                    Case 32
                        Me.Label壁複先初.Text = Messages.nvr()
                    Case 33
                        Me.Label壁複先初.Text = Messages.lbs()
                    Case 34
                        Me.Label壁複先初.Text = Messages.nvs()
                    Case 35
                        Me.Label壁複先初.Text = Messages.nvt()
                    Case 36
                        Me.Label壁複先初.Text = Messages.nvu()
                    Case 37
                        Me.Label壁複先初.Text = Messages.nvv()
                    Case 38
                        Me.Label壁複先初.Text = Messages.lbp()
                    Case 39
                        Me.Label壁複先初.Text = Messages.nvw()
                    Case 40
                        Me.Label壁複先初.Text = Messages.nvx()

                End Select
                ' Label231 gets the raw Tag for every event handled here, including tags outside
                ' 21 to 40 that left Label壁複先初 as it was.
                Me.Label231.Text = sender.Tag
            End If

        End If
    End Sub

#End Region

End Class
End Namespace
