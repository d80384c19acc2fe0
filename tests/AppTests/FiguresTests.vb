' Figures keep their second decimal.
Public Class FiguresTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer = DialogResult.Cancel
    End Sub

    ' 重い fills the precise-load boxes with 1.5, which the subtotals store as 1.5; a 3.0 m storey
    ' gives the ratio 3.0 / 2.8 = 1.07.
    <Fact>
    Public Sub PreciseLoadsKeepTheirDecimals()
        Dim main = NewPlan()
        Dim reduction = SharedState.耐力低減計算
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TaiChk6.maincad).Assembly.Location), "nzq"), SharedState.KihonFolder & "\nzq", True)
        main.Radio精密診断.Checked = True
        main.Radio必耐精算重量.Checked = True
        main.Radio必耐基準施行.Checked = True
        Try
            Raise(main, "UpdateFormForMode", main.ToolStrip概要)
            main.TabControl1.SelectedTab = main.TabPage4
            main.Button基準施行床荷重.PerformClick()
            main.Button精密荷重い.PerformClick()
            main.StoryHeightFirstFloorTextBox.Text = "3.0"
            main.StoryHeightSecondFloorTextBox.Text = "2.8"
            Answer = DialogResult.Yes
            main.Button階高複写.PerformClick()
            Assert.Equal("1.07", main.Text階高割増1.Text)
            main.Text施行令最高高.Text = "6.5"
            main.Button精密荷設定.PerformClick()
            Assert.False(main.Panel精密荷重設定.Visible)
            Assert.Equal(1.5, Val(SharedState.Sekoreikaju(52)))
        Finally
            If main.Panel精密荷重設定.Visible Then main.Button精密荷キャンセル.PerformClick()
            main.Radio一般診断.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            main.TabControl1.SelectedIndex = 0
        End Try
    End Sub

End Class
