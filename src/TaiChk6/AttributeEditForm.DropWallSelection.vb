' Keeps two sets of related controls in step with a three-way choice, one for the X direction and
' one for Y, each driven by its own CheckedChanged handler over three option buttons. Each handler
' reads a value from the sender through late binding and highlights the matching option. It then
' turns the dependent thickness and length options and their groups on or off, and records the
' choice in three form fields. Option Strict Off is what allows the late-bound result to be
' compared with integers.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    'X方向ラジオボタンset
    Private Sub OnWallXSelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Radio垂腰壁X3.CheckedChanged, Radio垂腰壁X2.CheckedChanged, Radio垂腰壁X1.CheckedChanged
        ' The property named by StructuralCalc.Messages.ilo() is read from the sender at run time,
        ' so each option button must expose it with a value of 0, 1 or 2; any other value leaves
        ' every control and field untouched. CheckedChanged is raised for the button being cleared
        ' as well as the one being set, and the branch depends only on the sender's value, not on
        ' its Checked state.
        If CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 0 Then

            ' Only the option matching the branch gets the highlight color and the other two go
            ' back to the system Control color, so one of the three is highlighted after each
            ' branch.
            Radio垂腰壁X1.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))
            Radio垂腰壁X2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁X3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

            Radio垂壁厚X1.Enabled = True
            Radio垂壁厚X2.Enabled = True
            Radio垂壁厚X3.Enabled = True
            Radio垂壁厚X4.Enabled = True
            Radio垂壁厚X5.Enabled = True
            Radio垂壁厚X6.Enabled = True

            Radio垂壁LX1.Enabled = True
            Radio垂壁LX2.Enabled = True

            ' Checking the first thickness and length options gives a default selection whenever
            ' the dependent options are re-enabled, replacing any earlier choice in those groups.
            Radio垂壁厚X1.Checked = True
            Radio垂壁LX1.Checked = True

            GroupBox10.Enabled = True
            DropWallXGroup.Enabled = True
            DropWallXLGroup.Enabled = True

            ' Values 0 and 1 give identical control states and differ only in _itemThirteen: value
            ' 0 stores 1 there and value 1 stores 2, while _itemFifteen and _itemSeventeen are 1
            ' in both.
            _itemFifteen = 1
            _itemSeventeen = 1
            _itemThirteen = 1

        ElseIf CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 1 Then


            Radio垂腰壁X1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁X2.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))
            Radio垂腰壁X3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

            Radio垂壁厚X1.Enabled = True
            Radio垂壁厚X2.Enabled = True
            Radio垂壁厚X3.Enabled = True
            Radio垂壁厚X4.Enabled = True
            Radio垂壁厚X5.Enabled = True
            Radio垂壁厚X6.Enabled = True

            Radio垂壁LX1.Enabled = True
            Radio垂壁LX2.Enabled = True

            Radio垂壁厚X1.Checked = True
            Radio垂壁LX1.Checked = True

            GroupBox10.Enabled = True
            DropWallXGroup.Enabled = True
            DropWallXLGroup.Enabled = True

            _itemFifteen = 1
            _itemSeventeen = 1
            _itemThirteen = 2


        ElseIf CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 2 Then

            Radio垂腰壁X1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁X2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁X3.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))

            ' Value 2 disables the dependent options and also clears every one of them, so no
            ' thickness or length option stays checked while the groups are off.
            Radio垂壁厚X1.Enabled = False
            Radio垂壁厚X2.Enabled = False
            Radio垂壁厚X3.Enabled = False
            Radio垂壁厚X4.Enabled = False
            Radio垂壁厚X5.Enabled = False
            Radio垂壁厚X6.Enabled = False

            Radio垂壁LX1.Enabled = False
            Radio垂壁LX2.Enabled = False

            Radio垂壁厚X1.Checked = False
            Radio垂壁厚X2.Checked = False
            Radio垂壁厚X3.Checked = False
            Radio垂壁厚X4.Checked = False
            Radio垂壁厚X5.Checked = False
            Radio垂壁厚X6.Checked = False

            Radio垂壁LX1.Checked = False
            Radio垂壁LX2.Checked = False

            GroupBox10.Enabled = False
            DropWallXGroup.Enabled = False
            DropWallXLGroup.Enabled = False

            ' This is the only branch in which the X handler stores 0 in its three fields.
            _itemFifteen = 0
            _itemSeventeen = 0
            _itemThirteen = 0

        End If

    End Sub

    'Y方向ラジオボタンset

    Private Sub OnWallYSelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Radio垂腰壁Y3.CheckedChanged, Radio垂腰壁Y2.CheckedChanged, Radio垂腰壁Y1.CheckedChanged

        ' Same 0/1/2 rule as the X handler, applied to the Y controls, with GroupBox13,
        ' DropWallYGroup and DropWallYLGroup in place of their X counterparts.
        If CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 0 Then
            Radio垂腰壁Y1.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))
            Radio垂腰壁Y2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁Y3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

            Radio垂壁厚Y1.Enabled = True
            Radio垂壁厚Y2.Enabled = True
            Radio垂壁厚Y3.Enabled = True
            Radio垂壁厚Y4.Enabled = True
            Radio垂壁厚Y5.Enabled = True
            Radio垂壁厚Y6.Enabled = True

            Radio垂壁LY1.Enabled = True
            Radio垂壁LY2.Enabled = True

            Radio垂壁厚Y1.Checked = True
            Radio垂壁LY1.Checked = True

            GroupBox13.Enabled = True
            DropWallYGroup.Enabled = True
            DropWallYLGroup.Enabled = True

            ' As in the X direction, only _itemFourteen tells values 0 and 1 apart: it holds 1 for
            ' value 0 and 2 for value 1.
            _itemSixteen = 1
            _itemEighteen = 1
            _itemFourteen = 1
        ElseIf CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 1 Then

            Radio垂腰壁Y1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁Y2.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))
            Radio垂腰壁Y3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)


            Radio垂壁厚Y1.Enabled = True
            Radio垂壁厚Y2.Enabled = True
            Radio垂壁厚Y3.Enabled = True
            Radio垂壁厚Y4.Enabled = True
            Radio垂壁厚Y5.Enabled = True
            Radio垂壁厚Y6.Enabled = True

            Radio垂壁LY1.Enabled = True
            Radio垂壁LY2.Enabled = True

            Radio垂壁厚Y1.Checked = True
            Radio垂壁LY1.Checked = True

            GroupBox13.Enabled = True
            DropWallYGroup.Enabled = True
            DropWallYLGroup.Enabled = True

            _itemSixteen = 1
            _itemEighteen = 1
            _itemFourteen = 2


        ElseIf CallByName(eventSender, StructuralCalc.Messages.ilo(), CallType.Get) = 2 Then
            Radio垂腰壁Y1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁Y2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio垂腰壁Y3.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))


            Radio垂壁厚Y1.Enabled = False
            Radio垂壁厚Y2.Enabled = False
            Radio垂壁厚Y3.Enabled = False
            Radio垂壁厚Y4.Enabled = False
            Radio垂壁厚Y5.Enabled = False
            Radio垂壁厚Y6.Enabled = False

            Radio垂壁LY1.Enabled = False
            Radio垂壁LY2.Enabled = False

            Radio垂壁厚Y1.Checked = False
            Radio垂壁厚Y2.Checked = False
            Radio垂壁厚Y3.Checked = False
            Radio垂壁厚Y4.Checked = False
            Radio垂壁厚Y5.Checked = False
            Radio垂壁厚Y6.Checked = False

            Radio垂壁LY1.Checked = False
            Radio垂壁LY2.Checked = False

            GroupBox13.Enabled = False
            DropWallYGroup.Enabled = False
            DropWallYLGroup.Enabled = False

            ' Zero in all three Y fields marks value 2; the X fields keep their values, since each
            ' handler writes only its own direction's fields.
            _itemSixteen = 0
            _itemEighteen = 0
            _itemFourteen = 0


        End If

    End Sub

End Class
End Namespace
