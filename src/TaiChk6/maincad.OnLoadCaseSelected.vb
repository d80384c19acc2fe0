' Refreshes the load input boxes on the form when one of three load-case buttons is clicked. The
' clicked button's Tag picks a block of seven entries in LoadValues and records the choice in
' LoadCase. That block is shown on the first floor's boxes and, depending on
' StructuralCalc.SharedState.Kaidate, on the second and third floors' boxes too. The six
' floor-height boxes are blanked on every click, so they never keep values from the previous case.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' One handler serves all three buttons and tells them apart only by the sender's Tag, so each
    ''' button's Tag must be 1, 2 or 3 for the boxes to be filled.
    ''' </summary>
    Private Sub OnLoadCaseSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button精密荷非常重.Click, Button精密荷重い.Click, Button精密荷軽い.Click
        ' Clearing runs before the Select, so it happens even when the Tag matches no case and
        ' even when a floor-count exit below leaves later floors untouched.
        Text階高割増3.Text = ""
        Text階高割増2.Text = ""
        Text階高割増1.Text = ""
        PreciseThirdFloorHeightBox.Text = ""
        PreciseSecondFloorHeightBox.Text = ""
        PreciseFirstFloorHeightBox.Text = ""

        ' sender is typed Object, so .tag is resolved by late binding at run time; a Tag outside 1
        ' to 3 falls through with only the height boxes cleared.
        Select Case sender.tag
            Case 1
                ' In each of the three cases LoadCase is the Tag minus one, giving 0, 1 or 2.
                LoadCase = 0
                Label精密設定荷.Text = StructuralCalc.Messages.jde()
                ' Case 1 reads entries 1 to 7. Val parses each stored entry into a number before
                ' Format applies the pattern from StructuralCalc.Messages.ieo(), so an entry with
                ' no leading digits is shown as zero in that pattern.
                CargoSetting1Floor1Box.Text = Format(Val(LoadValues(1)), StructuralCalc.Messages.ieo())
                CargoSetting1Floor2Box.Text = Format(Val(LoadValues(2)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input3.Text = Format(Val(LoadValues(3)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input4.Text = Format(Val(LoadValues(4)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input5.Text = Format(Val(LoadValues(5)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input6.Text = Format(Val(LoadValues(6)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input7.Text = Format(Val(LoadValues(7)), StructuralCalc.Messages.ieo())
                ' When Kaidate is 0, only the first floor's seven boxes are refreshed, and the
                ' second and third floors keep whatever text they had.
                If StructuralCalc.SharedState.Kaidate = 0 Then Exit Sub
                ' Each floor receives the same seven entries of the block. The first floor's third
                ' box is PreciseLoadFloor1Input3 while the second floor's is
                ' CargoSetting2Floor3Box, and both are fed from entry 3.
                CargoSetting2Floor1Box.Text = Format(Val(LoadValues(1)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor2Box.Text = Format(Val(LoadValues(2)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor3Box.Text = Format(Val(LoadValues(3)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input4.Text = Format(Val(LoadValues(4)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input5.Text = Format(Val(LoadValues(5)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input6.Text = Format(Val(LoadValues(6)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input7.Text = Format(Val(LoadValues(7)), StructuralCalc.Messages.ieo())

                ' When Kaidate is 1, the third floor is left unchanged; any value other than 0 or
                ' 1 reaches the third-floor assignments.
                If StructuralCalc.SharedState.Kaidate = 1 Then Exit Sub

                CargoSetting3Floor1Box.Text = Format(Val(LoadValues(1)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor2Box.Text = Format(Val(LoadValues(2)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor3Box.Text = Format(Val(LoadValues(3)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input4.Text = Format(Val(LoadValues(4)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input5.Text = Format(Val(LoadValues(5)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input6.Text = Format(Val(LoadValues(6)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input7.Text = Format(Val(LoadValues(7)), StructuralCalc.Messages.ieo())
            Case 2
                ' Case 2 uses the block offset by ten, so box n reads LoadValues(10 + n); for
                ' example, the fifth box on each floor shows LoadValues(15).
                LoadCase = 1
                Label精密設定荷.Text = StructuralCalc.Messages.jdf()
                CargoSetting1Floor1Box.Text = Format(Val(LoadValues(11)), StructuralCalc.Messages.ieo())
                CargoSetting1Floor2Box.Text = Format(Val(LoadValues(12)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input3.Text = Format(Val(LoadValues(13)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input4.Text = Format(Val(LoadValues(14)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input5.Text = Format(Val(LoadValues(15)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input6.Text = Format(Val(LoadValues(16)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input7.Text = Format(Val(LoadValues(17)), StructuralCalc.Messages.ieo())
                ' This is the same floor-count check as in case 1, so both cases stop at the same
                ' floor for a given Kaidate.
                If StructuralCalc.SharedState.Kaidate = 0 Then Exit Sub
                CargoSetting2Floor1Box.Text = Format(Val(LoadValues(11)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor2Box.Text = Format(Val(LoadValues(12)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor3Box.Text = Format(Val(LoadValues(13)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input4.Text = Format(Val(LoadValues(14)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input5.Text = Format(Val(LoadValues(15)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input6.Text = Format(Val(LoadValues(16)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input7.Text = Format(Val(LoadValues(17)), StructuralCalc.Messages.ieo())

                If StructuralCalc.SharedState.Kaidate = 1 Then Exit Sub

                CargoSetting3Floor1Box.Text = Format(Val(LoadValues(11)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor2Box.Text = Format(Val(LoadValues(12)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor3Box.Text = Format(Val(LoadValues(13)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input4.Text = Format(Val(LoadValues(14)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input5.Text = Format(Val(LoadValues(15)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input6.Text = Format(Val(LoadValues(16)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input7.Text = Format(Val(LoadValues(17)), StructuralCalc.Messages.ieo())

            Case 3
                ' Case 3 offsets by twenty, so box n reads LoadValues(20 + n) and covers entries
                ' 21 to 27; entries 8 to 10 and 18 to 20 are not read by this handler.
                LoadCase = 2
                Label精密設定荷.Text = StructuralCalc.Messages.nzl()
                CargoSetting1Floor1Box.Text = Format(Val(LoadValues(21)), StructuralCalc.Messages.ieo())
                CargoSetting1Floor2Box.Text = Format(Val(LoadValues(22)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input3.Text = Format(Val(LoadValues(23)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input4.Text = Format(Val(LoadValues(24)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input5.Text = Format(Val(LoadValues(25)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input6.Text = Format(Val(LoadValues(26)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor1Input7.Text = Format(Val(LoadValues(27)), StructuralCalc.Messages.ieo())
                If StructuralCalc.SharedState.Kaidate = 0 Then Exit Sub
                CargoSetting2Floor1Box.Text = Format(Val(LoadValues(21)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor2Box.Text = Format(Val(LoadValues(22)), StructuralCalc.Messages.ieo())
                CargoSetting2Floor3Box.Text = Format(Val(LoadValues(23)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input4.Text = Format(Val(LoadValues(24)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input5.Text = Format(Val(LoadValues(25)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input6.Text = Format(Val(LoadValues(26)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor2Input7.Text = Format(Val(LoadValues(27)), StructuralCalc.Messages.ieo())

                If StructuralCalc.SharedState.Kaidate = 1 Then Exit Sub

                ' This is reached only when Kaidate is neither 0 nor 1, mirroring the third-floor
                ' fill of the other two cases.
                CargoSetting3Floor1Box.Text = Format(Val(LoadValues(21)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor2Box.Text = Format(Val(LoadValues(22)), StructuralCalc.Messages.ieo())
                CargoSetting3Floor3Box.Text = Format(Val(LoadValues(23)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input4.Text = Format(Val(LoadValues(24)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input5.Text = Format(Val(LoadValues(25)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input6.Text = Format(Val(LoadValues(26)), StructuralCalc.Messages.ieo())
                PreciseLoadFloor3Input7.Text = Format(Val(LoadValues(27)), StructuralCalc.Messages.ieo())

        End Select

    End Sub

End Class
End Namespace
