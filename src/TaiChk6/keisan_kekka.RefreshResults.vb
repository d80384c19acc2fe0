' Shows, for the entry chosen by _currentIndex, four result lists of area, required wall, existing
' wall and sufficiency ratio, all read from StructuralCalc.SharedState, and then writes a
' pass/fail judgment and a balance ratio for each direction back into that shared state.
' ListView10 and ListView11 show X values (second index 1 and 0); ListView12 and ListView13 show Y
' values (second index 0 and 1). _currentIndex and the SharedState arrays must be filled before
' RefreshResults runs. Two MouseEnter handlers move focus to ListView1 and ListView2 on hover.
Namespace TaiChk6
Partial Public Class keisan_kekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so every array access that uses it is resolved at run time; it must hold
    ''' a value usable as the first index of each SharedState array read or written below, or the
    ''' indexing throws.
    ''' </summary>
    Private _currentIndex As Object

    Private Sub DoNothing()

    End Sub


    ''' <summary>
    ''' Rebuilds the four lists first and then derives the judgment and ratio entries; those derived
    ''' entries are stored in SharedState only and are not shown by these lists.
    ''' </summary>
    Private Sub RefreshResults()
        ' Clear drops both columns and items, so the columns are added again on each call and the
        ' new rows land at the fixed positions 0 to 3 that the SubItems calls below rely on.
        ListView10.Clear()
        ' The width-1 first column holds only the empty item text, which leaves the visible label
        ' and value in the two subitem columns.
        ListView10.Columns.Add("", 1, HorizontalAlignment.Left)
        ListView10.Columns.Add("", 86, HorizontalAlignment.Left)
        ' The value column is right-aligned so the formatted numbers line up.
        ListView10.Columns.Add("", 70, HorizontalAlignment.Right)
        ListView10.Items.Add("")
        ListView10.Items(0).SubItems.Add(StructuralCalc.Messages.AreaLabel())
        ' MaxTakakuMenseki takes second index 3 here and 2, 0 and 1 in the next three lists. This
        ' order does not match the 1, 0, 0, 1 order used for the wall values.
        ListView10.Items(0).SubItems.Add(Format(StructuralCalc.SharedState.MaxTakakuMenseki(_currentIndex, 3), StructuralCalc.Messages.NumberFormat()))
        ListView10.Items.Add("")
        ListView10.Items(1).SubItems.Add(StructuralCalc.Messages.RequiredWallLabel())
        ListView10.Items(1).SubItems.Add(Format(StructuralCalc.SharedState.HituyoKabe1P4X(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ListView10.Items.Add("")
        ListView10.Items(2).SubItems.Add(StructuralCalc.Messages.ExistingWallLabel())
        ListView10.Items(2).SubItems.Add(Format(StructuralCalc.SharedState.SumKabe1P4X(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ListView10.Items.Add("")
        ListView10.Items(3).SubItems.Add(StructuralCalc.Messages.SufficiencyRatioLabel())
        ListView10.Items(3).SubItems.Add(Format(StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))

        ' Same layout as ListView10, filled with the X values at second index 0.
        ListView11.Clear()
        ListView11.Columns.Add("", 1, HorizontalAlignment.Left)
        ListView11.Columns.Add("", 86, HorizontalAlignment.Left)
        ListView11.Columns.Add("", 70, HorizontalAlignment.Right)
        ListView11.Items.Add("")
        ListView11.Items(0).SubItems.Add(StructuralCalc.Messages.AreaLabel())
        ListView11.Items(0).SubItems.Add(Format(StructuralCalc.SharedState.MaxTakakuMenseki(_currentIndex, 2), StructuralCalc.Messages.NumberFormat()))
        ListView11.Items.Add("")
        ListView11.Items(1).SubItems.Add(StructuralCalc.Messages.RequiredWallLabel())
        ListView11.Items(1).SubItems.Add(Format(StructuralCalc.SharedState.HituyoKabe1P4X(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))
        ListView11.Items.Add("")
        ListView11.Items(2).SubItems.Add(StructuralCalc.Messages.ExistingWallLabel())
        ListView11.Items(2).SubItems.Add(Format(StructuralCalc.SharedState.SumKabe1P4X(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))
        ListView11.Items.Add("")
        ListView11.Items(3).SubItems.Add(StructuralCalc.Messages.SufficiencyRatioLabel())
        ListView11.Items(3).SubItems.Add(Format(StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))

        ' Same layout again, now with the Y values at second index 0.
        ListView12.Clear()
        ListView12.Columns.Add("", 1, HorizontalAlignment.Left)
        ListView12.Columns.Add("", 86, HorizontalAlignment.Left)
        ListView12.Columns.Add("", 70, HorizontalAlignment.Right)
        ListView12.Items.Add("")
        ListView12.Items(0).SubItems.Add(StructuralCalc.Messages.AreaLabel())
        ListView12.Items(0).SubItems.Add(Format(StructuralCalc.SharedState.MaxTakakuMenseki(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))
        ListView12.Items.Add("")
        ListView12.Items(1).SubItems.Add(StructuralCalc.Messages.RequiredWallLabel())
        ListView12.Items(1).SubItems.Add(Format(StructuralCalc.SharedState.HituyoKabe1P4Y(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))
        ListView12.Items.Add("")
        ListView12.Items(2).SubItems.Add(StructuralCalc.Messages.ExistingWallLabel())
        ListView12.Items(2).SubItems.Add(Format(StructuralCalc.SharedState.SumKabe1P4Y(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))
        ListView12.Items.Add("")
        ListView12.Items(3).SubItems.Add(StructuralCalc.Messages.SufficiencyRatioLabel())
        ListView12.Items(3).SubItems.Add(Format(StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0), StructuralCalc.Messages.NumberFormat()))

        ' Last list, with the Y values at second index 1.
        ListView13.Clear()
        ListView13.Columns.Add("", 1, HorizontalAlignment.Left)
        ListView13.Columns.Add("", 86, HorizontalAlignment.Left)
        ListView13.Columns.Add("", 70, HorizontalAlignment.Right)
        ListView13.Items.Add("")
        ListView13.Items(0).SubItems.Add(StructuralCalc.Messages.AreaLabel())
        ListView13.Items(0).SubItems.Add(Format(StructuralCalc.SharedState.MaxTakakuMenseki(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ListView13.Items.Add("")
        ListView13.Items(1).SubItems.Add(StructuralCalc.Messages.RequiredWallLabel())
        ListView13.Items(1).SubItems.Add(Format(StructuralCalc.SharedState.HituyoKabe1P4Y(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ListView13.Items.Add("")
        ListView13.Items(2).SubItems.Add(StructuralCalc.Messages.ExistingWallLabel())
        ListView13.Items(2).SubItems.Add(Format(StructuralCalc.SharedState.SumKabe1P4Y(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ListView13.Items.Add("")
        ListView13.Items(3).SubItems.Add(StructuralCalc.Messages.SufficiencyRatioLabel())
        ListView13.Items(3).SubItems.Add(Format(StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1), StructuralCalc.Messages.NumberFormat()))
        ' The Y judgment passes only when both Y sufficiency ratios are at least 1. For example,
        ' 1.20 and 0.95 gives the fail text.
        If (StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) >= 1 And StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) >= 1) Then
            StructuralCalc.SharedState.JusokuKabeHantei(_currentIndex, 0) = StructuralCalc.Messages.PassText()
        Else
            StructuralCalc.SharedState.JusokuKabeHantei(_currentIndex, 0) = StructuralCalc.Messages.FailText()
        End If

        ' The balance ratio is the smaller Y ratio divided by the larger, truncated to two
        ' decimals by Fix(x * 100) / 100. For example, 0.9 and 1.3 gives 0.6923, then 69.23, then
        ' 69, then 0.69. When both ratios are positive the result falls between 0 and 1.
        If StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) <= StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) Then
            ' Here the larger value is the divisor. If it is zero or negative, 0 is stored and no
            ' division is done.
            If StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) <= 0 Then
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 0) = 0
            Else
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 0) = Fix(StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) / StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) * 100) / 100
            End If
        ElseIf StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) > StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) Then
            ' In this branch the first ratio is the larger one and becomes the divisor, with the
            ' same zero-or-negative guard.
            If StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) <= 0 Then
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 0) = 0
            Else
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 0) = Fix(StructuralCalc.SharedState.JusokuRituY(_currentIndex, 1) / StructuralCalc.SharedState.JusokuRituY(_currentIndex, 0) * 100) / 100
            End If
        End If

        ' The X judgment goes into column 1 of JusokuKabeHantei under the same both-at-least-1
        ' rule as Y.
        If (StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) >= 1 And StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) >= 1) Then
            StructuralCalc.SharedState.JusokuKabeHantei(_currentIndex, 1) = StructuralCalc.Messages.PassText()
        Else
            StructuralCalc.SharedState.JusokuKabeHantei(_currentIndex, 1) = StructuralCalc.Messages.FailText()
        End If

        ' The X balance ratio follows the same smaller-over-larger truncation, stored in column 1.
        ' For example, 1.5 and 1.2 gives 1.2 / 1.5 = 0.8.
        If StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) <= StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) Then
            If StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) <= 0 Then
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 1) = 0
            Else
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 1) = Fix(StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) / StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) * 100) / 100
            End If
        ElseIf StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) > StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) Then
            If StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) <= 0 Then
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 1) = 0
            Else
                StructuralCalc.SharedState.JusokuKabeRitu(_currentIndex, 1) = Fix(StructuralCalc.SharedState.JusokuRituX(_currentIndex, 1) / StructuralCalc.SharedState.JusokuRituX(_currentIndex, 0) * 100) / 100
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives ListView1 input focus as soon as the pointer enters it, without needing a click.
    ''' </summary>
    Private Sub SelectListView1(sender As Object, e As EventArgs) Handles ListView1.MouseEnter
        ListView1.Select()
    End Sub

    ''' <summary>
    ''' Does the same for ListView2 on MouseEnter.
    ''' </summary>
    Private Sub SelectListView2(sender As Object, e As EventArgs) Handles ListView2.MouseEnter
        ListView2.Select()
    End Sub

End Class
End Namespace
