' Handles the wall-spec part of the attribute edit form by reacting to the Check壁番号 and
' Check開口低減の根拠 check boxes. It enables, disables and presets groups of radio buttons, and turns
' the checked Radio壁複仕様 button into a row of StructuralCalc.SharedState.KabeYoso or into a 1-based
' position. The 40 Radio壁複仕様 buttons run 01 to 20, then A to T. CheckWallSpecMatch maps them to
' KabeYoso rows 0 to 39, while the Check壁番号 handler maps them to _countThree values 1 to 40, so
' the same button gives a position one higher than its row. Much of the behaviour branches on
' SharedState.WorkStyle, with the values 6 and 112 handled.
Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits Form

    ''' <summary>
    ''' Position of the selected Radio壁複仕様 button, counted from 1. It is set only while Check壁番号 is
    ''' checked and WorkStyle is 112. It starts at 1 and keeps its old value when no button in the
    ''' set is checked.
    ''' </summary>
    Private _countThree As Integer = 1
    ''' <summary>
    ''' Set by CheckWallSpecMatch. It is True only when the KabeYoso text of the selected wall spec
    ''' contains the text returned by Messages.jnp().
    ''' </summary>
    Private _flagFour As Boolean

    ''' <summary>
    ''' Recomputes _flagFour from scratch on each call, so a True from an earlier selection never
    ''' survives. Each button reads column 1 of its own KabeYoso row. If more than one were checked,
    ''' the last matching test would win; with none checked, aa stays empty.
    ''' </summary>
    Private Sub CheckWallSpecMatch()

        Dim aa As String = ""
        _flagFour = False
        ' Button 01 reads row 0 and button 20 reads row 19. Button A reads row 20, and so on up to
        ' T at row 39. CStr turns whatever the array holds into text for the InStr search below.
        If Me.Radio壁複仕様01.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(0, 1))
        If Me.Radio壁複仕様02.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(1, 1))
        If Me.Radio壁複仕様03.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(2, 1))
        If Me.Radio壁複仕様04.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(3, 1))
        If Me.Radio壁複仕様05.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(4, 1))
        If Me.Radio壁複仕様06.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(5, 1))
        If Me.Radio壁複仕様07.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(6, 1))
        If Me.Radio壁複仕様08.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(7, 1))
        If Me.Radio壁複仕様09.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(8, 1))
        If Me.Radio壁複仕様10.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(9, 1))
        If Me.Radio壁複仕様11.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(10, 1))
        If Me.Radio壁複仕様12.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(11, 1))
        If Me.Radio壁複仕様13.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(12, 1))
        If Me.Radio壁複仕様14.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(13, 1))
        If Me.Radio壁複仕様15.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(14, 1))
        If Me.Radio壁複仕様16.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(15, 1))
        If Me.Radio壁複仕様17.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(16, 1))
        If Me.Radio壁複仕様18.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(17, 1))
        If Me.Radio壁複仕様19.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(18, 1))
        If Me.Radio壁複仕様20.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(19, 1))
        If Me.Radio壁複仕様A.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(20, 1))
        If Me.Radio壁複仕様B.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(21, 1))
        If Me.Radio壁複仕様C.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(22, 1))
        If Me.Radio壁複仕様D.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(23, 1))
        If Me.Radio壁複仕様E.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(24, 1))
        If Me.Radio壁複仕様F.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(25, 1))
        If Me.Radio壁複仕様G.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(26, 1))
        If Me.Radio壁複仕様H.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(27, 1))
        If Me.Radio壁複仕様I.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(28, 1))
        If Me.Radio壁複仕様J.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(29, 1))
        If Me.Radio壁複仕様K.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(30, 1))
        If Me.Radio壁複仕様L.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(31, 1))
        If Me.Radio壁複仕様M.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(32, 1))
        If Me.Radio壁複仕様N.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(33, 1))
        If Me.Radio壁複仕様O.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(34, 1))
        If Me.Radio壁複仕様P.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(35, 1))
        If Me.Radio壁複仕様Q.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(36, 1))
        If Me.Radio壁複仕様R.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(37, 1))
        If Me.Radio壁複仕様S.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(38, 1))
        If Me.Radio壁複仕様T.Checked Then aa = CStr(StructuralCalc.SharedState.KabeYoso(39, 1))

        ' InStr returns a 1-based position, or 0 when the text is absent or aa is empty, so only a
        ' real match sets the flag.
        If InStr(aa, StructuralCalc.Messages.jnp()) > 0 Then
            _flagFour = True
        End If
    End Sub

    ''' <summary>
    ''' Checking and unchecking Check壁番号 are not mirror images. Checking refreshes the radios and,
    ''' under WorkStyle 112, the list. Unchecking clears the list and disables the radios without
    ''' changing which one is checked.
    ''' </summary>
    Private Sub OnWallNumberCheckChanged(sender As System.Object, e As System.EventArgs) Handles Check壁番号.CheckedChanged

        If Check壁番号.Checked Then

            ' Runs before the radios are read, so the position below reflects whatever state
            ' UpdateWallSpecRadios leaves them in.
            Call UpdateWallSpecRadios()
            ' Outside WorkStyle 112, no position is recorded and RefreshWallList is not called
            ' from here.
            If StructuralCalc.SharedState.WorkStyle = 112 Then
                '複仕様にチェックされた場合は、選択仕様を求める。
                If Radio壁複仕様01.Checked Then _countThree = 1
                ' Positions are one higher than the KabeYoso row used by CheckWallSpecMatch. For
                ' example, Radio壁複仕様B gives 22 here and reads row 21 there.
                If Radio壁複仕様02.Checked Then _countThree = 2
                If Radio壁複仕様03.Checked Then _countThree = 3
                If Radio壁複仕様04.Checked Then _countThree = 4
                If Radio壁複仕様05.Checked Then _countThree = 5
                If Radio壁複仕様06.Checked Then _countThree = 6
                If Radio壁複仕様07.Checked Then _countThree = 7
                If Radio壁複仕様08.Checked Then _countThree = 8
                If Radio壁複仕様09.Checked Then _countThree = 9
                If Radio壁複仕様10.Checked Then _countThree = 10
                If Radio壁複仕様11.Checked Then _countThree = 11
                If Radio壁複仕様12.Checked Then _countThree = 12
                If Radio壁複仕様13.Checked Then _countThree = 13
                If Radio壁複仕様14.Checked Then _countThree = 14
                If Radio壁複仕様15.Checked Then _countThree = 15
                If Radio壁複仕様16.Checked Then _countThree = 16
                If Radio壁複仕様17.Checked Then _countThree = 17
                If Radio壁複仕様18.Checked Then _countThree = 18
                If Radio壁複仕様19.Checked Then _countThree = 19
                If Radio壁複仕様20.Checked Then _countThree = 20
                If Radio壁複仕様A.Checked Then _countThree = 21
                If Radio壁複仕様B.Checked Then _countThree = 22
                If Radio壁複仕様C.Checked Then _countThree = 23
                If Radio壁複仕様D.Checked Then _countThree = 24
                If Radio壁複仕様E.Checked Then _countThree = 25
                If Radio壁複仕様F.Checked Then _countThree = 26
                If Radio壁複仕様G.Checked Then _countThree = 27
                If Radio壁複仕様H.Checked Then _countThree = 28
                If Radio壁複仕様I.Checked Then _countThree = 29
                If Radio壁複仕様J.Checked Then _countThree = 30
                If Radio壁複仕様K.Checked Then _countThree = 31
                If Radio壁複仕様L.Checked Then _countThree = 32
                If Radio壁複仕様M.Checked Then _countThree = 33
                If Radio壁複仕様N.Checked Then _countThree = 34
                If Radio壁複仕様O.Checked Then _countThree = 35
                If Radio壁複仕様P.Checked Then _countThree = 36
                If Radio壁複仕様Q.Checked Then _countThree = 37
                If Radio壁複仕様R.Checked Then _countThree = 38
                If Radio壁複仕様S.Checked Then _countThree = 39
                If Radio壁複仕様T.Checked Then _countThree = 40
                ' Called only after _countThree has been updated, so it runs with the new value
                ' already in place.
                Call RefreshWallList()
            End If
        Else
            'リストをクリア
            ListBox7.Items.Clear()
            ' Check横架材上端上端 is re-enabled here; this handler never disables it.
            Me.Check横架材上端上端.Enabled = True

            ' Only Enabled is changed, so the last checked button stays checked. It is still seen
            ' by CheckWallSpecMatch and by the next check of Check壁番号.
            Me.Radio壁複仕様01.Enabled = False
            Me.Radio壁複仕様02.Enabled = False
            Me.Radio壁複仕様03.Enabled = False
            Me.Radio壁複仕様04.Enabled = False
            Me.Radio壁複仕様05.Enabled = False
            Me.Radio壁複仕様06.Enabled = False
            Me.Radio壁複仕様07.Enabled = False
            Me.Radio壁複仕様08.Enabled = False
            Me.Radio壁複仕様09.Enabled = False
            Me.Radio壁複仕様10.Enabled = False
            Me.Radio壁複仕様11.Enabled = False
            Me.Radio壁複仕様12.Enabled = False
            Me.Radio壁複仕様13.Enabled = False
            Me.Radio壁複仕様14.Enabled = False
            Me.Radio壁複仕様15.Enabled = False
            Me.Radio壁複仕様16.Enabled = False
            Me.Radio壁複仕様17.Enabled = False
            Me.Radio壁複仕様18.Enabled = False
            Me.Radio壁複仕様19.Enabled = False
            Me.Radio壁複仕様20.Enabled = False
            Me.Radio壁複仕様A.Enabled = False
            Me.Radio壁複仕様B.Enabled = False
            Me.Radio壁複仕様C.Enabled = False
            Me.Radio壁複仕様D.Enabled = False
            Me.Radio壁複仕様E.Enabled = False
            Me.Radio壁複仕様F.Enabled = False
            Me.Radio壁複仕様G.Enabled = False
            Me.Radio壁複仕様H.Enabled = False
            Me.Radio壁複仕様I.Enabled = False
            Me.Radio壁複仕様J.Enabled = False
            Me.Radio壁複仕様K.Enabled = False
            Me.Radio壁複仕様L.Enabled = False
            Me.Radio壁複仕様M.Enabled = False
            Me.Radio壁複仕様N.Enabled = False
            Me.Radio壁複仕様O.Enabled = False
            Me.Radio壁複仕様P.Enabled = False
            Me.Radio壁複仕様Q.Enabled = False
            Me.Radio壁複仕様R.Enabled = False
            Me.Radio壁複仕様S.Enabled = False
            Me.Radio壁複仕様T.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Checking enables GroupBox3 and GroupBox4 and presets the opening radios from CAD data or a
    ''' default. Unchecking disables the groups and clears all four radios, so no earlier selection
    ''' remains.
    ''' </summary>
    Private Sub OnOpeningReductionCheckChanged(sender As System.Object, e As System.EventArgs) Handles Check開口低減の根拠.CheckedChanged
        If Check開口低減の根拠.Checked Then

            Me.GroupBox3.Enabled = True
            Me.GroupBox4.Enabled = True
            If StructuralCalc.SharedState.WorkStyle = 6 Then
                ' Val reads column 20 of the current CAD row as a number. Empty or non-numeric
                ' text gives 0, so it takes this first branch. A value such as 2 matches neither
                ' branch and leaves the radios as they were.
                If (Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 20)) = 0) Then
                    Radio開口幅1.Checked = True
                    Radio開口種1.Checked = False
                    Radio開口種2.Checked = False
                ElseIf (Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 20)) = 1) Then
                    Radio開口幅2.Checked = True
                    ' Column 21 picks the opening kind only when column 20 is 1. Any value other
                    ' than 1 or 2 leaves both kind radios unchanged.
                    If Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 21)) = 1 Then Radio開口種1.Checked = True
                    If Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 21)) = 2 Then Radio開口種2.Checked = True
                End If
            ElseIf StructuralCalc.SharedState.WorkStyle = 112 Then
                ' WorkStyle 112 ignores the CAD row and always starts from Radio開口幅1. Other
                ' WorkStyle values preset no radio at all.
                Radio開口幅1.Checked = True
            End If

            ' Check開口低減方法 is cleared each time this box is checked, whatever WorkStyle is, while
            ' Group開口低減方法面材高 is enabled.
            Check開口低減方法.Checked = False
            Me.Group開口低減方法面材高.Enabled = True

        Else
            Me.Group開口低減方法面材高.Enabled = False
            Me.GroupBox3.Enabled = False
            Me.GroupBox4.Enabled = False
            ' Clearing the radios means the next check starts from the preset logic above rather
            ' than from a leftover choice.
            Radio開口幅1.Checked = False
            Radio開口幅2.Checked = False
            Radio開口種1.Checked = False
            Radio開口種2.Checked = False
        End If

    End Sub

End Class
End Namespace
