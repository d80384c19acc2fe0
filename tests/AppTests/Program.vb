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

    ' A fresh plan on the first floor, as after 新規作成 and the 1階 button.
    Public Function NewPlan() As TaiChk6.maincad
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Return main
    End Function

    ' Presses and releases the left button on main_bord at the pixel of plan point (x, y).
    Public Sub Click(main As TaiChk6.maincad, x As Double, y As Double)
        Dim s = SharedState.scaleFactor
        Dim w = Int(main.main_bord.Width / s), h = Int(main.main_bord.Height / s)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, CInt((x - Int(-w / 2 - w * SharedState.GentenX)) * s), CInt((Int(h / 2 + h * SharedState.GentenY) - y) * s), 0)
        For Each handler In {"HandleBoardMouseDown", "HandleBoardMouseUp"}
            main.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, e})
        Next
        Application.DoEvents()
    End Sub

    ' Releases the left button on main_bord at pixel (x, y).
    Public Sub ClickBoard(main As TaiChk6.maincad, x As Integer, y As Integer)
        main.GetType().GetMethod("HandleBoardMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        Application.DoEvents()
    End Sub

    ' The kind and the two points of plan row i.
    Public Function Row(i As Integer) As Double()
        Return {SharedState.CadData(i, 0), SharedState.CadData(i, 1), SharedState.CadData(i, 2), SharedState.CadData(i, 3), SharedState.CadData(i, 4)}
    End Function

    ' Answers the next showing of a file dialog with a path, as a user typing it and pressing OK.
    Public Sub AnswerFileDialog(dialog As FileDialog, path As String)
        Dim hidden = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = CType(GetType(FileDialog).GetField("form", hidden).GetValue(dialog), Form)
                               If f Is Nothing OrElse Not f.Visible Then Return
                               t.Stop()
                               CType(GetType(FileDialog).GetField("fileNameComboBox", hidden).GetValue(dialog), ComboBox).Text = path
                               CType(GetType(FileDialog).GetField("openSaveButton", hidden).GetValue(dialog), Button).PerformClick()
                           End Sub
        t.Start()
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
