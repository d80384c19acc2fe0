' Event handlers for a form with three jobs: date-entry text boxes that accept only filtered keys
' and pass focus along on Enter, a confirmed save of three wall-note texts into
' StructuralCalc.SharedState, and rows of buttons that each write one fixed text into the
' short-term joint tension box of AttributeEditForm. Results leave the form only through
' SharedState and the AttributeEditForm instance held by My.Forms. Every joint button handler
' first checks SharedState.ReferenceDrawing. When that value is 241, each of those clicks does
' nothing and the form stays open.
Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles Text報告年2, not the month box. Enter moves focus to Text報告月2 and is swallowed so the
    ''' text box gets no Enter character.
    ''' </summary>
    Private Sub OnReportMonthKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告年2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text報告月2.Focus()
            e.Handled = True
        ElseIf e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp() Then
            If e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln() Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same filter as the handler above, but for Text報告月2. Enter passes focus on to Text報告日2,
    ''' continuing the chain.
    ''' </summary>
    Private Sub OnReportDayKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告月2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text報告日2.Focus()
            e.Handled = True
        ElseIf e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp() Then
            If e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln() Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Last step of the chain: Enter in Text報告日2 jumps to Text調査年. The filter stays identical to
    ''' the two handlers above, so a change to the allowed keys must be made in all three.
    ''' </summary>
    Private Sub OnSurveyYearKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text報告日2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査年.Focus()
            e.Handled = True
        ElseIf e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp() Then
            If e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln() Then
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub Button軒上外壁説明設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button軒上外壁説明設定.Click
        ' The Yes/No prompt defaults to Yes (Button1). Answering No leaves the form open and
        ' stores nothing.
        If MessageBox.Show(StructuralCalc.Messages.lzi(), StructuralCalc.Messages.ilu(), _
         MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' All three notes are copied together on Yes, so SharedState never holds a partial
            ' update from this form.
            StructuralCalc.SharedState.EavesRFloorWallNote = Text軒上外壁説明R.Text
            StructuralCalc.SharedState.EavesThreeFloorWallNote = Text軒上外壁説明3.Text
            StructuralCalc.SharedState.EavesTwoFloorWallNote = Text軒上外壁説明2.Text
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Closes without writing the wall notes, so any edits made in the three text boxes are
    ''' dropped.
    ''' </summary>
    Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button軒上外壁説明戻る.Click
        Me.Close()
    End Sub
    Private Sub OnCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button建告1460戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every button in this row shares one handler, so any button in the row yields the same text.
    ''' The same holds for each row handler below.
    ''' </summary>
    Private Sub ChooseJointTensionOption1(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Buttonい07.Click, Buttonい10.Click, Buttonい08.Click, Buttonい05.Click, Buttonい04.Click, Buttonい03.Click, Buttonい02.Click _
    , Buttonい06.Click, Buttonい09.Click, Buttonい01.Click
        ' When the value is 241, the exit comes before the write and before Close, so the click is
        ' ignored and the form stays open.
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        ' Writes directly into the open AttributeEditForm text box. This form returns no value,
        ' and the write overwrites whatever the box held.
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.idb()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Same pattern as above with the hws() text. The row's ten buttons all map to it.
    ''' </summary>
    Private Sub ChooseJointTensionOption2(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonろ10.Click, Buttonろ07.Click, Buttonろ09.Click, Buttonろ08.Click, Buttonろ06.Click, Buttonろ04.Click, Buttonろ03.Click, Buttonろ05.Click, Buttonろ02.Click, Buttonろ01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hws()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption3(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonは02.Click, Buttonは05.Click, Buttonは04.Click, Buttonは03.Click, Buttonは01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwq()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption4(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonに05.Click, Buttonに04.Click, Buttonに03.Click, Buttonに02.Click, Buttonに01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwo()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rows with fewer buttons, such as this two-button row, still follow the same guard, write and
    ''' close sequence.
    ''' </summary>
    Private Sub ChooseJointTensionOption5(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonほ02.Click, Buttonほ01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwm()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption6(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonへ01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwk()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption7(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonと02.Click, Buttonと05.Click, Buttonと03.Click, Buttonと06.Click, Buttonと04.Click, Buttonと01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwi()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption8(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonち02.Click, Buttonち01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwg()
        Me.Close()
    End Sub

    Private Sub ChooseJointTensionOption9(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonり01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Single-button row, with the hwc() text as its fixed value.
    ''' </summary>
    Private Sub ChooseJointTensionOption10(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonぬ01.Click
        If StructuralCalc.SharedState.ReferenceDrawing = 241 Then Exit Sub
        My.Forms.AttributeEditForm.Text接合部短期引張.Text = StructuralCalc.Messages.hwc()
        Me.Close()
    End Sub

End Class

End Namespace
