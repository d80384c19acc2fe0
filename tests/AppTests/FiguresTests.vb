' Figures keep their second decimal.
Public Class FiguresTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Answer = DialogResult.Cancel
    End Sub

    ' Check劣化切捨 cuts the deterioration factor to hundredths: 3 points over a total of 11 give
    ' 1 - 0.2727, which reads 0.72 with the check and 0.73 without.
    <Fact>
    Public Sub TruncatingTheDeteriorationFactorChangesIt()
        Dim main = NewPlan()
        main.DeteriorationUnder10YearsRadio.Checked = True
        Dim checks = {main.CheckDegradation10Under1, main.CheckDegradation10Under2, main.DeteriorationUnder10Check3, main.CheckDegradation10Under4, main.CheckDegradation10Under5, main.CheckDegradationPoints1, main.CheckDegradationPoints5}
        Try
            For Each c In checks
                c.Checked = True
            Next
            main.Check劣化切捨.Checked = True
            Assert.Equal(0.72, CDbl(SharedState.WWWRekaTeigen), 3)
            main.Check劣化切捨.Checked = False
            Assert.Equal(0.73, CDbl(SharedState.WWWRekaTeigen), 3)
        Finally
            For Each c In checks
                c.Checked = False
            Next
        End Try
    End Sub

End Class
