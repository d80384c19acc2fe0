' Handles the CheckedChanged events of the form's calculation-condition radio buttons and one
' check box. Each handler copies the chosen option into fields of SharedState and paints the
' chosen button light cyan while resetting its siblings to the system Control color. Every handler
' first sets SharedState.HozonCHK to True. It then walks its group with an If/ElseIf chain on the
' buttons' current Checked state and ignores sender, so the two events raised when a selection
' moves between buttons end in the same state. Most handlers finish with RefreshAll; the three
' per-floor joint handlers and GroundTypeChanged do not call it themselves. The joint handlers
' share WWSetugoNo, and GroundTypeChanged drives SoftGroundBonusChanged by clearing its check box.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the joint code for the whole building: the chosen button's code (1, 21, 2, 3 or 4) goes
    ''' into WSetugoNo and into WWSetugoNo(1), (2) and (3), overwriting any earlier per-floor
    ''' choice. The per-floor radio buttons are not changed here, so the button they highlight can
    ''' differ from the array until one of them is clicked again. Index 0 of WWSetugoNo is not
    ''' written by any handler in this file.
    ''' </summary>
    Private Sub GeneralJointRadiosChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio接合一般4.CheckedChanged, Radio接合一般3.CheckedChanged, Radio接合一般2.CheckedChanged, Radio接合一般1.CheckedChanged, Radio接合一般21.CheckedChanged
        ' Marks the settings as changed before anything else; this happens even when no button in
        ' the group is checked and the chain below matches nothing.
        SharedState.HozonCHK = True
        ' The chain tests Checked on each button instead of looking at sender, so the run for the
        ' button being cleared and the run for the button being checked make identical
        ' assignments.
        If Radio接合一般1.Checked = True Then
            ' Each branch paints the selected button light cyan and every other button in the
            ' group the Control color, so only one highlight shows at a time.
            Radio接合一般1.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合一般21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WSetugoNo = 1
            ' All three floor entries take the same code; e.g. choosing Radio接合一般3 leaves
            ' WSetugoNo = 3 and WWSetugoNo(1), (2), (3) = 3, 3, 3.
            SharedState.WWSetugoNo(1) = 1
            SharedState.WWSetugoNo(2) = 1
            SharedState.WWSetugoNo(3) = 1
        ElseIf Radio接合一般21.Checked = True Then
            Radio接合一般1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般21.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合一般2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' Radio接合一般21 is tested second but stores 21, so the stored number does not follow the
            ' order of the branches.
            SharedState.WSetugoNo = 21
            SharedState.WWSetugoNo(1) = 21
            SharedState.WWSetugoNo(2) = 21
            SharedState.WWSetugoNo(3) = 21
        ElseIf Radio接合一般2.Checked = True Then
            Radio接合一般1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般2.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合一般3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WSetugoNo = 2
            SharedState.WWSetugoNo(1) = 2
            SharedState.WWSetugoNo(2) = 2
            SharedState.WWSetugoNo(3) = 2
        ElseIf Radio接合一般3.Checked = True Then
            Radio接合一般1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般3.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合一般4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WSetugoNo = 3
            SharedState.WWSetugoNo(1) = 3
            SharedState.WWSetugoNo(2) = 3
            SharedState.WWSetugoNo(3) = 3
        ElseIf Radio接合一般4.Checked = True Then
            Radio接合一般1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合一般4.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            SharedState.WSetugoNo = 4
            SharedState.WWSetugoNo(1) = 4
            SharedState.WWSetugoNo(2) = 4
            SharedState.WWSetugoNo(3) = 4
        End If
        ' Recalculates once the new codes are stored; the call is made even when no branch
        ' matched.
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' Writes only WWSetugoNo(1), using the same codes as the whole-building group (1, 21, 2, 3,
    ''' 4); WSetugoNo and the other floor entries are left alone. This handler does not call
    ''' RefreshAll itself.
    ''' </summary>
    Private Sub PrecisionJointFloor1Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JointPrecision1FRadio4.CheckedChanged, JointPrecision1FRadio3.CheckedChanged, JointPrecision1FRadio2.CheckedChanged, JointPrecision1FRadio1.CheckedChanged, JointPrecision1FloorRadio21.CheckedChanged
        SharedState.HozonCHK = True
        If JointPrecision1FRadio1.Checked = True Then
            JointPrecision1FRadio1.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision1FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' A later run of GeneralJointRadiosChanged overwrites this entry with the
            ' whole-building code, so the last handler to run decides the value.
            SharedState.WWSetugoNo(1) = 1
        ElseIf JointPrecision1FloorRadio21.Checked = True Then
            JointPrecision1FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FloorRadio21.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision1FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The button named with 21 stores code 21, the same encoding the whole-building group
            ' uses.
            SharedState.WWSetugoNo(1) = 21
        ElseIf JointPrecision1FRadio2.Checked = True Then
            JointPrecision1FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio2.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision1FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(1) = 2
        ElseIf JointPrecision1FRadio3.Checked = True Then
            JointPrecision1FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio3.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision1FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(1) = 3
        ElseIf JointPrecision1FRadio4.Checked = True Then
            JointPrecision1FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision1FRadio4.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            ' With no button checked none of the branches runs and WWSetugoNo(1) keeps its
            ' previous value, though HozonCHK is still set.
            SharedState.WWSetugoNo(1) = 4
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the first-floor group, but only WWSetugoNo(2) is written. The 21 button is
    ''' again tested second, and RefreshAll is not called here.
    ''' </summary>
    Private Sub PrecisionJointFloor2Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JointPrecision2FRadio4.CheckedChanged, JointPrecision2FRadio3.CheckedChanged, JointPrecision2FRadio2.CheckedChanged, JointPrecision2FRadio1.CheckedChanged, JointPrecision2FloorRadio21.CheckedChanged
        SharedState.HozonCHK = True
        If JointPrecision2FRadio1.Checked = True Then
            JointPrecision2FRadio1.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision2FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(2) = 1
        ElseIf JointPrecision2FloorRadio21.Checked = True Then
            JointPrecision2FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FloorRadio21.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision2FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' Code 21 again comes from the second branch, not from the button's position in the
            ' Handles list.
            SharedState.WWSetugoNo(2) = 21
        ElseIf JointPrecision2FRadio2.Checked = True Then
            JointPrecision2FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio2.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision2FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(2) = 2
        ElseIf JointPrecision2FRadio3.Checked = True Then
            JointPrecision2FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio3.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision2FRadio4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(2) = 3
        ElseIf JointPrecision2FRadio4.Checked = True Then
            JointPrecision2FRadio1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision2FRadio4.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            SharedState.WWSetugoNo(2) = 4
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the third floor, writing only WWSetugoNo(3) and returning without
    ''' RefreshAll; all five buttons of the group are listed in Handles so any change reaches this
    ''' chain.
    ''' </summary>
    Private Sub PrecisionJointFloor3Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio接合精密３階4.CheckedChanged, Radio接合精密３階3.CheckedChanged, Radio接合精密３階2.CheckedChanged, Radio接合精密３階1.CheckedChanged, JointPrecision3FloorRadio21.CheckedChanged
        SharedState.HozonCHK = True
        If Radio接合精密３階1.Checked = True Then
            Radio接合精密３階1.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(3) = 1
        ElseIf JointPrecision3FloorRadio21.Checked = True Then
            Radio接合精密３階1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision3FloorRadio21.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合精密３階2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' Stores 21 for the 21 button, matching the first two floors.
            SharedState.WWSetugoNo(3) = 21
        ElseIf Radio接合精密３階2.Checked = True Then
            Radio接合精密３階1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階2.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合精密３階3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(3) = 2
        ElseIf Radio接合精密３階3.Checked = True Then
            Radio接合精密３階1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階3.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio接合精密３階4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.WWSetugoNo(3) = 3
        ElseIf Radio接合精密３階4.Checked = True Then
            Radio接合精密３階1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            JointPrecision3FloorRadio21.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio接合精密３階4.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            ' The last branch stores 4; with no match WWSetugoNo(3) is left unchanged.
            SharedState.WWSetugoNo(3) = 4
        End If
    End Sub

    ''' <summary>
    ''' Maps the three ground buttons to JibanSyurui 0, 1 and 2 and decides whether the soft-ground
    ''' check box may be used. It has no RefreshAll call of its own.
    ''' </summary>
    Private Sub GroundTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio３種地盤.CheckedChanged, Radio２種地盤.CheckedChanged, Radio１種地盤.CheckedChanged
        SharedState.HozonCHK = True
        ' The check box is disabled and cleared on every ground change before the branch runs.
        ' Clearing a box that was checked raises its CheckedChanged, so SoftGroundBonusChanged
        ' resets JibanBairitu to 1, clears the multiplier text and calls RefreshAll before this
        ' handler continues.
        Check軟弱地盤.Enabled = False
        Check軟弱地盤.Checked = False
        If Radio１種地盤.Checked = True Then

            Radio１種地盤.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio２種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio３種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' JibanSyurui is zero-based: the first ground button stores 0, the second 1 and the
            ' third 2.
            SharedState.JibanSyurui = 0   '第１種地盤
            Text軟弱地盤割増.Text = ""
            Text軟弱地盤割増.Enabled = False
            ' For the first two ground types the multiplier is forced to 1 and its text box
            ' emptied and disabled, so no earlier multiplier survives.
            SharedState.JibanBairitu = 1        '軟弱地盤係数←１
            ' The three labels get the same Messages.ioz() text that SoftGroundBonusChanged shows
            ' when its box is unchecked.
            Label軟弱R層.Text = Messages.ioz()
            Label軟弱3層.Text = Messages.ioz()
            Label軟弱2層.Text = Messages.ioz()

        ElseIf Radio２種地盤.Checked = True Then

            Radio１種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio２種地盤.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio３種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.JibanSyurui = 1   '第2種地盤
            Text軟弱地盤割増.Text = ""
            Text軟弱地盤割増.Enabled = False
            SharedState.JibanBairitu = 1        '軟弱地盤係数←１
            Label軟弱R層.Text = Messages.ioz()
            Label軟弱3層.Text = Messages.ioz()
            Label軟弱2層.Text = Messages.ioz()

        ElseIf Radio３種地盤.Checked = True Then

            Radio１種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio２種地盤.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio３種地盤.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            SharedState.JibanSyurui = 2   '第3種地盤
            ' Only this branch re-enables the check box. The box stays unchecked, so the user must
            ' tick it to apply a multiplier. JibanBairitu is not assigned here: it is 1 if the box
            ' had been checked and was just cleared, otherwise it keeps its earlier value.
            Check軟弱地盤.Enabled = True
            ' The labels show Messages.nuc(), the same text SoftGroundBonusChanged uses when it
            ' raises the multiplier to 1.5.
            Label軟弱R層.Text = Messages.nuc()
            Label軟弱3層.Text = Messages.nuc()
            Label軟弱2層.Text = Messages.nuc()
        End If

    End Sub

    ''' <summary>
    ''' Turns the ground multiplier JibanBairitu on or off and mirrors it in two labels and the
    ''' multiplier text box. It runs both on user clicks and when GroundTypeChanged clears the box.
    ''' </summary>
    Private Sub SoftGroundBonusChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check軟弱地盤.CheckedChanged
        SharedState.HozonCHK = True
        ' Unchecked: the multiplier goes back to 1, the text box is emptied and disabled, and the
        ' labels show Messages.ioz().
        If Check軟弱地盤.Checked = False Then
            Label必耐軟弱地.Text = Messages.ioz()
            Label精必耐軟弱地.Text = Messages.ioz()
            Text軟弱地盤割増.Text = ""
            Text軟弱地盤割増.Enabled = False
            SharedState.JibanBairitu = 1         '軟弱地盤係数←１
        Else
            ' Checked: the text box is enabled so the multiplier can be edited.
            Text軟弱地盤割増.Enabled = True
            ' Exact comparison with 1. A multiplier still at 1 is raised to 1.5 and the fixed
            ' Messages.nuc() text is shown; e.g. ticking the box right after a ground change takes
            ' JibanBairitu from 1 to 1.5.
            If SharedState.JibanBairitu = 1 Then
                SharedState.JibanBairitu = 1.5      'とにかく　軟弱地盤係数←1.5
                Label必耐軟弱地.Text = Messages.nuc()
                Label精必耐軟弱地.Text = Messages.nuc()
                Text軟弱地盤割増.Text = Messages.nuc()
            Else
                ' Any other value, for example 1.8 already held in SharedState, is kept as it is
                ' and shown through Format with the pattern returned by Messages.ieo(), in both
                ' labels and the text box.
                Label必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())
                Label精必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())
                Text軟弱地盤割増.Text = Format(SharedState.JibanBairitu, Messages.ieo())
            End If
        End If

        ' Refreshes after both the check and uncheck paths, including the uncheck caused by
        ' GroundTypeChanged.
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' Stores 0.3 or 0.15 in KyoyoHensinRitu according to the checked button. With neither checked
    ''' the previous value remains and RefreshAll still runs.
    ''' </summary>
    Private Sub EccentricityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio偏心１５.CheckedChanged, Radio偏心３０.CheckedChanged
        SharedState.HozonCHK = True
        If Radio偏心３０.Checked = True Then
            Radio偏心３０.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio偏心１５.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' e.g. checking Radio偏心３０ gives KyoyoHensinRitu = 0.3 and moves the highlight off
            ' Radio偏心１５.
            SharedState.KyoyoHensinRitu = 0.3
        ElseIf Radio偏心１５.Checked = True Then
            Radio偏心３０.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio偏心１５.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            SharedState.KyoyoHensinRitu = 0.15
        End If

        ' Recalculates with the new KyoyoHensinRitu.
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' HituyouTairyokuChk becomes True for Radio必要耐力切上 and False for Radio必要耐力４５. Apart from
    ''' HozonCHK, this Boolean is the only state the group changes.
    ''' </summary>
    Private Sub RequiredStrengthRoundingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio必要耐力４５.CheckedChanged, Radio必要耐力切上.CheckedChanged
        SharedState.HozonCHK = True
        If Radio必要耐力切上.Checked = True Then
            Radio必要耐力切上.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio必要耐力４５.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.HituyouTairyokuChk = True

        ElseIf Radio必要耐力４５.Checked = True Then
            Radio必要耐力切上.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio必要耐力４５.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            SharedState.HituyouTairyokuChk = False

        End If

        ' Recalculates after the flag changes; when neither button is checked the flag keeps its
        ' old value.
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' Keeps two parallel values: JisinTiikiKeisuButton holds the button index 0 to 4, and
    ''' JisinTiikiKeisu holds the coefficient. By index the coefficients are 1, 0.9, 0.8, 0.7 and
    ''' 1.2, so index 4 maps to the largest value, and code reading the index cannot assume the
    ''' coefficient falls as the index rises.
    ''' </summary>
    Private Sub RegionCoefficientChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio地域係数07.CheckedChanged, Radio地域係数08.CheckedChanged, Radio地域係数09.CheckedChanged, Radio地域係数10.CheckedChanged, Radio地域係数12.CheckedChanged
        SharedState.HozonCHK = True

        ' Each branch writes one Messages text to two labels and to the coefficient text box, so
        ' all three displays show the same text for the chosen button.
        If Radio地域係数10.Checked = True Then

            Radio地域係数10.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio地域係数09.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数08.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数07.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数12.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.JisinTiikiKeisuButton = 0
            ' This button gives index 0 and coefficient 1, shown with Messages.jvs().
            SharedState.JisinTiikiKeisu = 1
            Label必耐地域.Text = Messages.jvs()
            Label精必耐Z.Text = Messages.jvs()
            Text建物地震地域係数.Text = Messages.jvs()
        ElseIf Radio地域係数09.Checked = True Then

            Radio地域係数10.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数09.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio地域係数08.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数07.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数12.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.JisinTiikiKeisuButton = 1
            ' Index 1 pairs with 0.9 and Messages.jvt().
            SharedState.JisinTiikiKeisu = 0.9
            Label必耐地域.Text = Messages.jvt()
            Label精必耐Z.Text = Messages.jvt()
            Text建物地震地域係数.Text = Messages.jvt()
        ElseIf Radio地域係数08.Checked = True Then

            Radio地域係数10.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数09.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数08.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio地域係数07.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数12.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.JisinTiikiKeisuButton = 2
            ' Index 2 pairs with 0.8 and Messages.jvu().
            SharedState.JisinTiikiKeisu = 0.8
            Label必耐地域.Text = Messages.jvu()
            Label精必耐Z.Text = Messages.jvu()
            Text建物地震地域係数.Text = Messages.jvu()
        ElseIf Radio地域係数07.Checked = True Then

            Radio地域係数10.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数09.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数08.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数07.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio地域係数12.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SharedState.JisinTiikiKeisuButton = 3
            ' Index 3 pairs with 0.7 and Messages.jvv().
            SharedState.JisinTiikiKeisu = 0.7
            Label必耐地域.Text = Messages.jvv()
            Label精必耐Z.Text = Messages.jvv()
            Text建物地震地域係数.Text = Messages.jvv()
        ElseIf Radio地域係数12.Checked = True Then

            Radio地域係数10.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数09.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数08.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数07.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio地域係数12.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            ' The last button gets index 4 but coefficient 1.2, the only value above 1 in this
            ' group.
            SharedState.JisinTiikiKeisuButton = 4
            SharedState.JisinTiikiKeisu = 1.2
            Label必耐地域.Text = Messages.jvr()
            Label精必耐Z.Text = Messages.jvr()
            Text建物地震地域係数.Text = Messages.jvr()
        End If


        ' Recalculates with the new coefficient; with no button checked both values keep their
        ' previous contents.
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' Sets Kouzoutai to 1.5, 1.25 or 1 from the three buttons. Each branch also updates Label構造体
    ''' and Label精密構造体 with one message, Label50 with another, and Label精密調整係数 and Text調整係数 with a
    ''' third.
    ''' </summary>
    Private Sub StructureClassChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio構造体分類3.CheckedChanged, Radio構造体分類2.CheckedChanged, Radio構造体分類1.CheckedChanged
        SharedState.HozonCHK = True
        If Radio構造体分類1.Checked = True Then
            Radio構造体分類1.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio構造体分類2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio構造体分類3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' e.g. Radio構造体分類1 gives Kouzoutai = 1.5 with the messages oah, oai and iph.
            SharedState.Kouzoutai = 1.5
            Label構造体.Text = Messages.oah()
            Label精密構造体.Text = Messages.oah()
            ' Label50 receives its own message, separate from the label pair above. The adjustment
            ' label and text box below share a message with each other.
            Label50.Text = Messages.oai()
            Label精密調整係数.Text = Messages.iph()
            Text調整係数.Text = Messages.iph()


        ElseIf Radio構造体分類2.Checked = True Then
            Radio構造体分類1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio構造体分類2.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            Radio構造体分類3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The second button gives 1.25 with messages oaj, oak and mdm.
            SharedState.Kouzoutai = 1.25
            Label構造体.Text = Messages.oaj()
            Label精密構造体.Text = Messages.oaj()
            Label50.Text = Messages.oak()
            Label精密調整係数.Text = Messages.mdm()
            Text調整係数.Text = Messages.mdm()

        ElseIf Radio構造体分類3.Checked = True Then
            Radio構造体分類1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio構造体分類2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio構造体分類3.BackColor = Color.FromArgb(192, 255, 255)  '淡い水色
            ' The third button gives 1 with messages oal, oam and ipl.
            SharedState.Kouzoutai = 1
            Label構造体.Text = Messages.oal()
            Label精密構造体.Text = Messages.oal()
            Label50.Text = Messages.oam()
            Label精密調整係数.Text = Messages.ipl()
            Text調整係数.Text = Messages.ipl()
        End If

        ' Recalculates with the new Kouzoutai; with no button checked the previous value and texts
        ' remain.
        Call RefreshAll()
    End Sub

End Class
End Namespace
