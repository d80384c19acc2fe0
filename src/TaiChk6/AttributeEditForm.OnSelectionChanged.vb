' Reacts to a change in any of fourteen radio buttons by reading a numeric property from the one
' that raised the event. The property name comes from Messages.ilo(). The value is stored in
' TatamiMai and then decides two things: whether the form's X/Y length and change text boxes and
' four buttons can be edited, and which preset lengths, as multiples of GRID, are written into the
' X and Y length boxes.
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' CheckedChanged fires when a radio button is checked and also when it is unchecked, and the
    ''' Checked state is not tested here. So this runs for the button losing its check as well as
    ''' the one gaining it, and each run overwrites TatamiMai.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio帖数1v.CheckedChanged, Radio帖数05.CheckedChanged, Radio帖数3v.CheckedChanged, Radio帖数6v.CheckedChanged, Radio帖数10v.CheckedChanged, Radio帖数10h.CheckedChanged, Radio帖数6h.CheckedChanged, Radio帖数3h.CheckedChanged, Radio帖数1h.CheckedChanged, Radio帖数直.CheckedChanged, Radio帖数8.CheckedChanged, Radio帖数45.CheckedChanged, Radio帖数2.CheckedChanged, Radio帖数125.CheckedChanged

        ' CallByName resolves the property late, at run time, so every control listed in Handles
        ' must expose a property with the name Messages.ilo() returns. Each later test reads the
        ' property again rather than using TatamiMai.
        TatamiMai = CallByName(sender, Messages.ilo(), CallType.Get)

        ' Zero unlocks manual entry. A negative value matches neither branch, so the controls and
        ' texts keep their current state.
        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then
            TextXDirectionLength.Enabled = True
            TextYDirectionLength.Enabled = True
            TextXDirectionChange.Enabled = True
            TextYDirectionChange.Enabled = True
            Button1.Enabled = True
            Button2.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) > 0 Then
            ' Any positive value locks manual entry. Values above 13 still lock the controls but
            ' match no preset below, so the length texts stay as they were.
            TextXDirectionLength.Enabled = False
            TextYDirectionLength.Enabled = False
            TextXDirectionChange.Enabled = False
            TextYDirectionChange.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False

            ' Presets step through grid pairs: squares at 1, 4, 7, 10 and 13 (2x2 up to 10x10),
            ' and between each pair of squares the two rectangles, first taller in Y, then taller
            ' in X.
            If CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
                TextXDirectionLength.Text = Format(GRID * 2, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 2, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 2 Then
                TextXDirectionLength.Text = Format(GRID * 2, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 4, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 3 Then
                TextXDirectionLength.Text = Format(GRID * 4, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 2, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 4 Then
                TextXDirectionLength.Text = Format(GRID * 4, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 4, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 5 Then
                ' Example: with GRID at 100, value 5 writes 400 to X and 600 to Y, each shaped by
                ' the Messages.idb() format string.
                TextXDirectionLength.Text = Format(GRID * 4, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 6, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 6 Then
                TextXDirectionLength.Text = Format(GRID * 6, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 4, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 7 Then
                TextXDirectionLength.Text = Format(GRID * 6, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 6, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 8 Then
                TextXDirectionLength.Text = Format(GRID * 6, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 8, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 9 Then
                TextXDirectionLength.Text = Format(GRID * 8, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 6, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 10 Then
                TextXDirectionLength.Text = Format(GRID * 8, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 8, Messages.idb())
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 11 Then
                TextXDirectionLength.Text = Format(GRID * 8, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 10, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 12 Then
                TextXDirectionLength.Text = Format(GRID * 10, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 8, Messages.idb())

            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 13 Then
                ' 13 is the largest preset, 10 grids in each direction.
                TextXDirectionLength.Text = Format(GRID * 10, Messages.idb())
                TextYDirectionLength.Text = Format(GRID * 10, Messages.idb())


            End If
        End If

    End Sub


End Class

End Namespace
