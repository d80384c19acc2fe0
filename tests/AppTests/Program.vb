' Starts the program's main window once for all tests, as App.exe does (the default instance
' My.Forms.maincad, shown so that its Load runs), and answers the message boxes it raises.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Program

    Private _main As TaiChk6.maincad
    Private WithEvents _answerTimer As Timer

    ' The texts of the message boxes answered so far, newest last.
    Public ReadOnly Messages As New List(Of String)

    ' The answer given to the next message boxes.
    Public Answer As DialogResult = DialogResult.Cancel

    Public Function MainWindow() As TaiChk6.maincad
        If _main Is Nothing Then
            _answerTimer = New Timer With {.Interval = 100, .Enabled = True}
            _main = Global.My.MyProject.Forms.maincad
            _main.Show()
            Application.DoEvents()
        End If
        ' No editor is left open between tests, so the timer that tracks its edits is off.
        _main.Timer1.Enabled = False
        Return _main
    End Function

    ' Runs a handler of a form the way its event would, by name.
    Public Sub Raise(form As Object, handler As String, Optional sender As Object = Nothing)
        form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, {sender, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs) Handles _answerTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.DialogResult = Answer
            End If
        Next
    End Sub

End Module
