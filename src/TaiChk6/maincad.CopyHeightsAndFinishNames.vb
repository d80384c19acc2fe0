' Handles click events on the main form for copying story heights, cycling finish-name captions,
' opening a reference window and checking a copied file's size. ConfirmFloorHeights copies three
' story heights into the precise height boxes and derives a per-floor ratio against 2.8. It then
' scales load boxes by that ratio, and SharedState.Kaidate decides how many floors are scaled. The
' finish-name handlers each rotate one button's caption through three texts from Messages, gated
' by checkboxes, a radio button and Kaidate. VerifyCopiedFile compares a file's length against
' SharedState.WorkKeyB.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub ConfirmFloorHeights(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button階高複写.Click
        Dim reButton As DialogResult
        ' MessageBox.Show は ダイアログを表示し、結果を返します。
        reButton = MessageBox.Show(StructuralCalc.Messages.nnv(), StructuralCalc.Messages.ilu(), _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button1)
        ' Answering No leaves every box untouched.
        If reButton = System.Windows.Forms.DialogResult.Yes Then
            ' The first-floor height is required: if it is zero, blank or non-numeric, a message
            ' is shown and nothing further is copied or scaled.
            If Val(StoryHeightFirstFloorTextBox.Text) > 0 Then
                PreciseFirstFloorHeightBox.Text = Format(Val(StoryHeightFirstFloorTextBox.Text), StructuralCalc.Messages.ihk())
            Else
                MessageBox.Show(StructuralCalc.Messages.nnw(), StructuralCalc.Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Second and third heights are optional. When one is not positive, its precise box
            ' keeps whatever it held before, and that old value still feeds the ratio and scaling
            ' below.
            If Val(StoryHeightSecondFloorTextBox.Text) > 0 Then
                PreciseSecondFloorHeightBox.Text = Format(Val(StoryHeightSecondFloorTextBox.Text), StructuralCalc.Messages.ihk())
            End If
            If Val(StoryHeightThirdFloorTextBox.Text) > 0 Then
                PreciseThirdFloorHeightBox.Text = Format(Val(StoryHeightThirdFloorTextBox.Text), StructuralCalc.Messages.ihk())
            End If

            ' This notice does not stop the handler. With all heights at or below 2.8, every ratio
            ' box is cleared below, so no load is scaled.
            If Val(PreciseFirstFloorHeightBox.Text) <= 2.8 And Val(PreciseSecondFloorHeightBox.Text) <= 2.8 And Val(PreciseThirdFloorHeightBox.Text) <= 2.8 Then
                MessageBox.Show(StructuralCalc.Messages.nnx(), StructuralCalc.Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


            ' The ratio is height / 2.8, formatted with the Messages.ieo() format. For example,
            ' 3.5 gives 1.25. Heights at or below 2.8 leave the ratio box empty, which Val reads
            ' as 0.
            If Val(PreciseFirstFloorHeightBox.Text) > 2.8 Then
                Text階高割増1.Text = Format(Val(PreciseFirstFloorHeightBox.Text) / 2.8, StructuralCalc.Messages.ieo())
            Else
                Text階高割増1.Text = ""
            End If
            If Val(PreciseSecondFloorHeightBox.Text) > 2.8 Then
                Text階高割増2.Text = Format(Val(PreciseSecondFloorHeightBox.Text) / 2.8, StructuralCalc.Messages.ieo())
            Else
                Text階高割増2.Text = ""
            End If
            If Val(PreciseThirdFloorHeightBox.Text) > 2.8 Then
                Text階高割増3.Text = Format(Val(PreciseThirdFloorHeightBox.Text) / 2.8, StructuralCalc.Messages.ieo())
            Else
                Text階高割増3.Text = ""
            End If
            ' The ratio is read back from its formatted text, so any rounding done by the format
            ' carries into the scaling.
            If Val(Text階高割増1.Text) > 1 Then
                If Val(CargoSetting1Floor2Box.Text) > 0 Then
                    ' Fix(v * r * 100 + 0.9) / 100 rounds up to the next hundredth unless the
                    ' excess is under 0.1 of a hundredth. For v = 1.3 and r = 1.25: 162.5 + 0.9 =
                    ' 163.4, which truncates to 163, giving 1.63. The box's current value is
                    ' scaled, so each confirmed click multiplies it again.
                    CargoSetting1Floor2Box.Text = Format(Fix(Val(CargoSetting1Floor2Box.Text) * Val(Text階高割増1.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
                If Val(PreciseLoadFloor1Input3.Text) > 0 Then
                    PreciseLoadFloor1Input3.Text = Format(Fix(Val(PreciseLoadFloor1Input3.Text) * Val(Text階高割増1.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
            End If
            ' Heights and ratios for all three floors are already written at this point. Kaidate 0
            ' stops after the first-floor loads, Kaidate 1 stops after the second-floor loads, and
            ' any other value also scales the third floor.
            If StructuralCalc.SharedState.Kaidate = 0 Then Exit Sub
            If Val(Text階高割増2.Text) > 1 Then
                If Val(CargoSetting2Floor2Box.Text) > 0 Then
                    CargoSetting2Floor2Box.Text = Format(Fix(Val(CargoSetting2Floor2Box.Text) * Val(Text階高割増2.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
                If Val(CargoSetting2Floor3Box.Text) > 0 Then
                    CargoSetting2Floor3Box.Text = Format(Fix(Val(CargoSetting2Floor3Box.Text) * Val(Text階高割増2.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
            End If
            If StructuralCalc.SharedState.Kaidate = 1 Then Exit Sub
            If Val(Text階高割増3.Text) > 1 Then
                If Val(CargoSetting3Floor2Box.Text) > 0 Then
                    CargoSetting3Floor2Box.Text = Format(Fix(Val(CargoSetting3Floor2Box.Text) * Val(Text階高割増3.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
                If Val(CargoSetting3Floor3Box.Text) > 0 Then
                    CargoSetting3Floor3Box.Text = Format(Fix(Val(CargoSetting3Floor3Box.Text) * Val(Text階高割増3.Text) * 100 + 0.9) / 100, StructuralCalc.Messages.ieo())
                End If
            End If

        End If
    End Sub

    Private Sub CycleFloorFinish1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button床名称1.Click
        ' With Kaidate 1 the first checkbox must be ticked, and with Kaidate 2 the second must be.
        ' For other Kaidate values no checkbox is required, but the radio button always is.
        If StructuralCalc.SharedState.Kaidate = 1 And Check非木造割増1.Checked = False Then Exit Sub
        If StructuralCalc.SharedState.Kaidate = 2 And Check非木造割増2.Checked = False Then Exit Sub
        If Radio床仕上10.Checked = False Then Exit Sub
        ' The caption rotates ijr → nnt → nnu → ijr.
        If Button床名称1.Text = StructuralCalc.Messages.ijr() Then
            Button床名称1.Text = StructuralCalc.Messages.nnt()
        ElseIf Button床名称1.Text = StructuralCalc.Messages.nnt() Then
            Button床名称1.Text = StructuralCalc.Messages.nnu()
        ElseIf Button床名称1.Text = StructuralCalc.Messages.nnu() Or Button床名称1.Text = "" Then
            Button床名称1.Text = StructuralCalc.Messages.ijr()
        End If
    End Sub

    Private Sub CycleFloorFinish2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button床名称2.Click
        ' Unlike the first variant, this one checks only the first checkbox, whatever Kaidate is.
        If Check非木造割増1.Checked = False Then Exit Sub
        If Radio床仕上20.Checked = False Then Exit Sub
        If Button床名称2.Text = StructuralCalc.Messages.ijr() Then
            Button床名称2.Text = StructuralCalc.Messages.nnt()
        ElseIf Button床名称2.Text = StructuralCalc.Messages.nnt() Then
            Button床名称2.Text = StructuralCalc.Messages.nnu()
        ElseIf Button床名称2.Text = StructuralCalc.Messages.nnu() Or Button床名称2.Text = "" Then
            Button床名称2.Text = StructuralCalc.Messages.ijr()
        End If
    End Sub

    Private Sub CycleBalconyFloorFinish1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonバル床名称1.Click
        ' These are the same gates as CycleFloorFinish1, so both first-variant floor buttons
        ' respond under identical conditions.
        If StructuralCalc.SharedState.Kaidate = 1 And Check非木造割増1.Checked = False Then Exit Sub
        If StructuralCalc.SharedState.Kaidate = 2 And Check非木造割増2.Checked = False Then Exit Sub
        If Radio床仕上10.Checked = False Then Exit Sub
        If Buttonバル床名称1.Text = StructuralCalc.Messages.ijr() Then
            Buttonバル床名称1.Text = StructuralCalc.Messages.nnt()
        ElseIf Buttonバル床名称1.Text = StructuralCalc.Messages.nnt() Then
            Buttonバル床名称1.Text = StructuralCalc.Messages.nnu()
        ElseIf Buttonバル床名称1.Text = StructuralCalc.Messages.nnu() Or Buttonバル床名称1.Text = "" Then
            Buttonバル床名称1.Text = StructuralCalc.Messages.ijr()
        End If
    End Sub

    Private Sub CycleBalconyFloorFinish2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonバル床名称2.Click
        ' These are the same gates as CycleFloorFinish2.
        If Check非木造割増1.Checked = False Then Exit Sub
        If Radio床仕上20.Checked = False Then Exit Sub
        If Buttonバル床名称2.Text = StructuralCalc.Messages.ijr() Then
            Buttonバル床名称2.Text = StructuralCalc.Messages.nnt()
        ElseIf Buttonバル床名称2.Text = StructuralCalc.Messages.nnt() Then
            Buttonバル床名称2.Text = StructuralCalc.Messages.nnu()
        ElseIf Buttonバル床名称2.Text = StructuralCalc.Messages.nnu() Or Buttonバル床名称2.Text = "" Then
            Buttonバル床名称2.Text = StructuralCalc.Messages.ijr()
        End If
    End Sub

    Private Sub CycleOuterWallFinish1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button外壁名称1.Click
        ' Gated like the floor handlers, but on the wall radio button. The caption cycle here is
        ' ijn → nnr → nns → ijn.
        If StructuralCalc.SharedState.Kaidate = 1 And Check非木造割増1.Checked = False Then Exit Sub
        If StructuralCalc.SharedState.Kaidate = 2 And Check非木造割増2.Checked = False Then Exit Sub
        If Radio外壁仕上20.Checked = False Then Exit Sub
        If Button外壁名称1.Text = StructuralCalc.Messages.ijn() Then
            Button外壁名称1.Text = StructuralCalc.Messages.nnr()
        ElseIf Button外壁名称1.Text = StructuralCalc.Messages.nnr() Then
            Button外壁名称1.Text = StructuralCalc.Messages.nns()
        ElseIf Button外壁名称1.Text = StructuralCalc.Messages.nns() Or Button外壁名称1.Text = "" Then
            Button外壁名称1.Text = StructuralCalc.Messages.ijn()
        End If
    End Sub


    Private Sub CycleOuterWallFinish2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button外壁名称2.Click
        ' Only the first checkbox and the wall radio button are checked here.
        If Check非木造割増1.Checked = False Then Exit Sub
        If Radio外壁仕上30.Checked = False Then Exit Sub
        If Button外壁名称2.Text = StructuralCalc.Messages.ijn() Then
            Button外壁名称2.Text = StructuralCalc.Messages.nnr()
        ElseIf Button外壁名称2.Text = StructuralCalc.Messages.nnr() Then
            Button外壁名称2.Text = StructuralCalc.Messages.nns()
        ElseIf Button外壁名称2.Text = StructuralCalc.Messages.nns() Or Button外壁名称2.Text = "" Then
            Button外壁名称2.Text = StructuralCalc.Messages.ijn()
        End If
    End Sub

    Private Sub CycleInnerWallFinish1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button内壁名称1.Click
        ' Same gates and cycle as CycleOuterWallFinish1, using the inner-wall radio button.
        If StructuralCalc.SharedState.Kaidate = 1 And Check非木造割増1.Checked = False Then Exit Sub
        If StructuralCalc.SharedState.Kaidate = 2 And Check非木造割増2.Checked = False Then Exit Sub
        If Radio内壁仕上20.Checked = False Then Exit Sub
        If Button内壁名称1.Text = StructuralCalc.Messages.ijn() Then
            Button内壁名称1.Text = StructuralCalc.Messages.nnr()
        ElseIf Button内壁名称1.Text = StructuralCalc.Messages.nnr() Then
            Button内壁名称1.Text = StructuralCalc.Messages.nns()
        ElseIf Button内壁名称1.Text = StructuralCalc.Messages.nns() Or Button内壁名称1.Text = "" Then
            Button内壁名称1.Text = StructuralCalc.Messages.ijn()
        End If
    End Sub

    Private Sub CycleInnerWallFinish2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button内壁名称2.Click
        ' Same gates and cycle as CycleOuterWallFinish2, using the inner-wall radio button.
        If Check非木造割増1.Checked = False Then Exit Sub
        If Radio内壁仕上30.Checked = False Then Exit Sub
        If Button内壁名称2.Text = StructuralCalc.Messages.ijn() Then
            Button内壁名称2.Text = StructuralCalc.Messages.nnr()
        ElseIf Button内壁名称2.Text = StructuralCalc.Messages.nnr() Then
            Button内壁名称2.Text = StructuralCalc.Messages.nns()
        ElseIf Button内壁名称2.Text = StructuralCalc.Messages.nns() Or Button内壁名称2.Text = "" Then
            Button内壁名称2.Text = StructuralCalc.Messages.ijn()
        End If
    End Sub

    Private Sub ShowSankozuReference(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button建告1460呼出.Click
        ' Show opens SankozuSansyo without blocking. This form is disabled first, and nothing in
        ' this method re-enables it.
        Enabled = False
        ' Set before Show, so the value is already in place when the window opens.
        StructuralCalc.SharedState.ReferenceDrawing = 241
        SankozuSansyo.Show()

    End Sub

    Private Sub VerifyCopiedFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim dtpubf As System.IO.FileInfo
        ' Plain string concatenation adds no separator, so CbrDestination must supply its own
        ' leading separator to point inside the startup folder.
        Dim fullpub As String = System.Windows.Forms.Application.StartupPath & StructuralCalc.SharedState.CbrDestination
        dtpubf = New System.IO.FileInfo(fullpub)
        If dtpubf.Exists Then
            Dim dtpfs As Long = dtpubf.Length
            MessageBox.Show(StructuralCalc.Messages.nnn() & dtpubf.Length, StructuralCalc.Messages.nno(), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

            ' Accepts lengths within ±10 bytes of WorkKeyB, inclusive. For example, WorkKeyB
            ' "1000" matches lengths 990 through 1010. A non-numeric WorkKeyB reads as 0, so only
            ' files of 10 bytes or fewer match.
            If Val(StructuralCalc.SharedState.WorkKeyB) + 10 >= dtpubf.Length And Val(StructuralCalc.SharedState.WorkKeyB) - 10 <= dtpubf.Length Then
                MessageBox.Show(StructuralCalc.Messages.nnp(), StructuralCalc.Messages.nno(), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            End If
        Else
            ' When the file is missing, the only output is a console line, with no dialog.
            Console.WriteLine(StructuralCalc.Messages.nnq())
        End If
    End Sub

End Class
End Namespace
