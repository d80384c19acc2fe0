' Handles input for part of the main form: arrow-key focus movement among four move and coordinate
' text boxes, a key filter whose Enter applies the move offset, saving a sample text to a file in
' the base folder, toggling a split-line menu check, and a wall panel that derives corrected
' strength and stiffness values from two input rows. Opening the panel and pressing the
' recalculate button run the same computation. Either one enables the copy buttons for a row only
' when both inputs of that row are positive, and those buttons write the results back into the
' inputs. State lives in the controls themselves plus StructuralCalc.SharedState for the work
' style, folder and delete-mode flag.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arrow keys in the move-X box: Down goes to the move-Y box, and Left goes to the X position
    ''' box only when the work style is 110 and that box is enabled. Every arrow is marked handled
    ''' so the text box does not process it. Other keys pass through.
    ''' </summary>
    Private Sub OnMoveXCoordKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text属性移動Ｘ.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                If StructuralCalc.SharedState.WorkStyle = 110 And Text属性移動座標Ｘ.Enabled = True Then Text属性移動座標Ｘ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                Text属性移動Ｙ.Focus()
                eventArgs.Handled = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Arrow keys in the move-Y box: Up returns to move-X, and Left goes to the Y position box
    ''' under the same work style 110 and enabled check. Right and Down are swallowed.
    ''' </summary>
    Private Sub OnMoveYCoordKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text属性移動Ｙ.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                Text属性移動Ｘ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                If StructuralCalc.SharedState.WorkStyle = 110 And Text属性移動座標Ｙ.Enabled = True Then Text属性移動座標Ｙ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                eventArgs.Handled = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' In the X position box, Right returns to move-X and Down goes to the Y position box. Up and
    ''' Left are swallowed because nothing lies in those directions.
    ''' </summary>
    Private Sub OnMoveXPosKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text属性移動座標Ｘ.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                Text属性移動Ｘ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                Text属性移動座標Ｙ.Focus()
                eventArgs.Handled = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' In the Y position box, Up goes to the X position box and Right returns to move-Y, closing
    ''' the two-by-two navigation grid.
    ''' </summary>
    Private Sub OnMoveYPosKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text属性移動座標Ｙ.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                Text属性移動座標Ｘ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Left
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Right
                Text属性移動Ｙ.Focus()
                eventArgs.Handled = True
                Exit Sub
            Case System.Windows.Forms.Keys.Down
                eventArgs.Handled = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' One KeyPress filter is shared by all four boxes, so a change here affects every one of them.
    ''' </summary>
    Private Sub OnNumericKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text属性移動Ｘ.KeyPress, Text属性移動Ｙ.KeyPress, Text属性移動座標Ｘ.KeyPress, Text属性移動座標Ｙ.KeyPress
        If eventArgs.KeyChar = ControlChars.Cr Then
            eventArgs.Handled = True
            ' Enter is marked handled before ApplyMoveOffset runs, so the carriage return is never
            ' inserted into the box.
            Call ApplyMoveOffset()
        ElseIf eventArgs.KeyChar < StructuralCalc.Messages.П() Or eventArgs.KeyChar > StructuralCalc.Messages.hrp() Then
            If eventArgs.KeyChar <> StructuralCalc.Messages.ilm() And eventArgs.KeyChar <> StructuralCalc.Messages.iln() And eventArgs.KeyChar <> StructuralCalc.Messages.isd() Then
                eventArgs.Handled = True
            End If
        End If
    End Sub

    Private Sub OnSaveDataClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button地盤サンプル保存.Click
        '地盤サンプル用
        '
        Dim foundName As String = ""
        Dim filePath As String = ""
        ' Answering No leaves any existing file untouched.
        If MessageBox.Show(StructuralCalc.Messages.nuf(), StructuralCalc.Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then Exit Sub
        'ファイル存在チェック
        filePath = StructuralCalc.SharedState.KihonFolder & StructuralCalc.Messages.nmm()
        ' Dir returns an empty string when nothing matches, so a non-empty result means the file
        ' already exists.
        foundName = Dir(filePath)
        ' FozonHenkoChk2 selects between File.Delete and Kill. Either call removes the old file
        ' before the new write.
        If foundName <> "" Then
            'データファイルが存在する場合は消去する
            If StructuralCalc.SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(filePath)
            Else
                Kill(filePath)
            End If
        End If
        '
        Dim tc(10) As Object
        '
        tc(0) = Text地盤基礎サンプル.Text
        ' The old file has already been deleted at this point, so an empty sample text leaves no
        ' file at all.
        If tc(0) = "" Then Exit Sub
        ' The handle from FreeFile is kept in the _fileNumber field. Binary FilePut writes the
        ' whole eleven-slot array, and only slot 0 is filled.
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, filePath, OpenMode.Binary, OpenAccess.Write)
        FilePut(_fileNumber, tc)
        FileClose(_fileNumber)
        MessageBox.Show(StructuralCalc.Messages.lye(), StructuralCalc.Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Inverts the menu check and then calls GamenSaihyoji, so the screen is redrawn after every
    ''' toggle.
    ''' </summary>
    Private Sub OnSplitLineMenuClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 分割ライン表示ToolStripMenuItem.Click
        If 分割ライン表示ToolStripMenuItem.Checked Then
            分割ライン表示ToolStripMenuItem.Checked = False
        Else
            分割ライン表示ToolStripMenuItem.Checked = True
        End If
        GamenSaihyoji()
    End Sub

    Private Sub OnWallSpecToggleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button胴縁仕様.Click
        ' A width of exactly 655 acts as the closed state. Opening widens the panel to 850 and
        ' shows GroupBox37, and any other width takes the closing branch.
        If Panel壁仕様変更表.Width = 655 Then
            GroupBox37.Visible = True
            Panel壁仕様変更表.Width = 850
            Label修耐1.Text = ""
            Label修耐2.Text = ""
            Label修耐3.Text = ""
            Label修耐4.Text = ""
            Label修剛1.Text = ""
            Label修剛2.Text = ""
            Label修剛3.Text = ""
            Label修剛4.Text = ""

            ' Results are cleared and the copy buttons disabled before recomputing, so values left
            ' from an earlier opening never show.
            ToolTip1.SetToolTip(Button胴縁仕様, StructuralCalc.Messages.nud())
            Button75転記1.Enabled = False
            Button他転記1.Enabled = False
            Button75転記2.Enabled = False
            Button他転記2.Enabled = False
            '75回収　修正耐力
            If Val(WallSpecInput11.Text) > 0 Then
                ' A strength of 2 or less is shown unchanged in the first column and times 3/4 in
                ' the second. For example, 2 gives 2 and 1.5.
                If Val(WallSpecInput11.Text) <= 2 Then
                    Label修耐1.Text = Format(Val(WallSpecInput11.Text), StructuralCalc.Messages.ieo())
                    Label修耐2.Text = Format(Val(WallSpecInput11.Text) * 3 / 4, StructuralCalc.Messages.ieo())
                ElseIf Val(WallSpecInput11.Text) <= 4 Then
                    ' From above 2 up to 4 the value is v*(1.25 - v/8). So 3 gives 3*0.875 = 2.625
                    ' and 4 gives 3. The second column shows message text instead of a number.
                    Label修耐1.Text = Format(Val(WallSpecInput11.Text) * (1.25 - Val(WallSpecInput11.Text) / 8), StructuralCalc.Messages.ieo())
                    Label修耐2.Text = StructuralCalc.Messages.nuc()
                Else
                    ' Above 4 both columns show message text instead of a number.
                    Label修耐1.Text = StructuralCalc.Messages.ipd()
                    Label修耐2.Text = StructuralCalc.Messages.nuc()
                End If
            End If
            '他 修正耐力
            If Val(WallSpecInput31.Text) > 0 Then
                If Val(WallSpecInput31.Text) <= 2 Then
                    Label修耐3.Text = Format(Val(WallSpecInput31.Text), StructuralCalc.Messages.ieo())
                    Label修耐4.Text = Format(Val(WallSpecInput31.Text) * 3 / 4, StructuralCalc.Messages.ieo())
                ElseIf Val(WallSpecInput31.Text) <= 4 Then
                    Label修耐3.Text = Format(Val(WallSpecInput31.Text) * (1.25 - Val(WallSpecInput31.Text) / 8), StructuralCalc.Messages.ieo())
                    Label修耐4.Text = StructuralCalc.Messages.nuc()
                Else
                    Label修耐3.Text = StructuralCalc.Messages.ipd()
                    Label修耐4.Text = StructuralCalc.Messages.nuc()
                End If
            End If
            '75回収　修正剛性
            If Val(WallSpecInput13.Text) > 0 Then
                ' Corrected stiffness is 1/(1/k + c), truncated by Fix, with c = 0.00125 for the
                ' first column and 0.002 for the second. For example, k = 400 gives 1/0.00375 =
                ' 266 and 1/0.0045 = 222.
                Label修剛1.Text = Fix(1 / (1 / Val(WallSpecInput13.Text) + 0.00125))
                Label修剛2.Text = Fix(1 / (1 / Val(WallSpecInput13.Text) + 0.002))
            End If
            '他 修正剛性
            If Val(WallSpecInput33.Text) > 0 Then
                Label修剛3.Text = Fix(1 / (1 / Val(WallSpecInput33.Text) + 0.00125))
                Label修剛4.Text = Fix(1 / (1 / Val(WallSpecInput33.Text) + 0.002))
            End If
            'ボタンの表示
            If Val(WallSpecInput11.Text) > 0 And Val(WallSpecInput13.Text) > 0 Then
                Button75転記1.Enabled = True
                Button他転記1.Enabled = True
            End If
            If Val(WallSpecInput31.Text) > 0 And Val(WallSpecInput33.Text) > 0 Then
                Button75転記2.Enabled = True
                Button他転記2.Enabled = True
            End If
        Else
            ' Closing restores width 655, which the next click reads as the closed state.
            GroupBox37.Visible = False
            Panel壁仕様変更表.Width = 655
            Label修耐1.Text = ""
            Label修耐2.Text = ""
            Label修耐3.Text = ""
            Label修耐4.Text = ""
            Label修剛1.Text = ""
            Label修剛2.Text = ""
            Label修剛3.Text = ""
            Label修剛4.Text = ""
            ToolTip1.SetToolTip(Button胴縁仕様, StructuralCalc.Messages.nue())
        End If
        '
        Panel壁仕様変更表.Left = CInt(Int(((Me.Width - Panel壁仕様変更表.Width) / 2) - 3))
    End Sub

    '===============================================================
    '目的      :大壁等の暫定壁仕様の内容の胴縁
    '===============================================================
    Private Sub RefreshWallRepairValues(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button胴縁計算.Click
        ' Like opening the panel, this recalculation first clears labels and disables buttons. A
        ' row whose input is zero or less shows no results.
        Label修耐1.Text = ""
        Label修耐2.Text = ""
        Label修耐3.Text = ""
        Label修耐4.Text = ""
        Label修剛1.Text = ""
        Label修剛2.Text = ""
        Label修剛3.Text = ""
        Label修剛4.Text = ""
        Button75転記1.Enabled = False
        Button他転記1.Enabled = False
        Button75転記2.Enabled = False
        Button他転記2.Enabled = False
        '75回収　修正耐力
        If Val(WallSpecInput11.Text) > 0 Then
            If Val(WallSpecInput11.Text) <= 2 Then
                Label修耐1.Text = Format(Val(WallSpecInput11.Text), StructuralCalc.Messages.ieo())
                Label修耐2.Text = Format(Val(WallSpecInput11.Text) * 3 / 4, StructuralCalc.Messages.ieo())
            ElseIf Val(WallSpecInput11.Text) <= 4 Then
                Label修耐1.Text = Format(Val(WallSpecInput11.Text) * (1.25 - Val(WallSpecInput11.Text) / 8), StructuralCalc.Messages.ieo())
                Label修耐2.Text = StructuralCalc.Messages.nuc()
            Else
                Label修耐1.Text = StructuralCalc.Messages.ipd()
                Label修耐2.Text = StructuralCalc.Messages.nuc()
            End If
        End If
        '他 修正耐力
        If Val(WallSpecInput31.Text) > 0 Then
            If Val(WallSpecInput31.Text) <= 2 Then
                Label修耐3.Text = Format(Val(WallSpecInput31.Text), StructuralCalc.Messages.ieo())
                Label修耐4.Text = Format(Val(WallSpecInput31.Text) * 3 / 4, StructuralCalc.Messages.ieo())
            ElseIf Val(WallSpecInput31.Text) <= 4 Then
                Label修耐3.Text = Format(Val(WallSpecInput31.Text) * (1.25 - Val(WallSpecInput31.Text) / 8), StructuralCalc.Messages.ieo())
                Label修耐4.Text = StructuralCalc.Messages.nuc()
            Else
                Label修耐3.Text = StructuralCalc.Messages.ipd()
                Label修耐4.Text = StructuralCalc.Messages.nuc()
            End If
        End If
        '75回収　修正剛性
        If Val(WallSpecInput13.Text) > 0 Then
            ' Uses the same stiffness formula and constants as the opening branch, so changing one
            ' without the other makes the two results disagree.
            Label修剛1.Text = Fix(1 / (1 / Val(WallSpecInput13.Text) + 0.00125))
            Label修剛2.Text = Fix(1 / (1 / Val(WallSpecInput13.Text) + 0.002))
        End If
        '他 修正剛性
        If Val(WallSpecInput33.Text) > 0 Then
            Label修剛3.Text = Fix(1 / (1 / Val(WallSpecInput33.Text) + 0.00125))
            Label修剛4.Text = Fix(1 / (1 / Val(WallSpecInput33.Text) + 0.002))
        End If
        'ボタンの表示
        If Val(WallSpecInput11.Text) > 0 And Val(WallSpecInput13.Text) > 0 Then
            Button75転記1.Enabled = True
            Button他転記1.Enabled = True
        End If
        If Val(WallSpecInput31.Text) > 0 And Val(WallSpecInput33.Text) > 0 Then
            Button75転記2.Enabled = True
            Button他転記2.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Copies the first-column results into row 1's inputs as displayed text, including any message
    ''' text shown there.
    ''' </summary>
    Private Sub ApplyWallValues1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button75転記1.Click
        WallSpecInput11.Text = Label修耐1.Text
        WallSpecInput13.Text = Label修剛1.Text
        ' InStr returns 0 only when the marker text is absent, so repeated clicks append it at
        ' most once.
        If InStr(WallSpecInput10.Text, StructuralCalc.Messages.nub()) = 0 Then
            WallSpecInput10.Text = WallSpecInput10.Text & StructuralCalc.Messages.nub()
        End If

    End Sub

    ''' <summary>
    ''' Copies the second-column results into row 1's inputs and adds the same one-time marker.
    ''' </summary>
    Private Sub ApplyWallValues2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button他転記1.Click
        WallSpecInput11.Text = Label修耐2.Text
        WallSpecInput13.Text = Label修剛2.Text
        If InStr(WallSpecInput10.Text, StructuralCalc.Messages.nub()) = 0 Then
            WallSpecInput10.Text = WallSpecInput10.Text & StructuralCalc.Messages.nub()
        End If
    End Sub
    ''' <summary>
    ''' Copies the first-column results of the second row into its inputs and marks its description
    ''' box once.
    ''' </summary>
    Private Sub ApplyWallValues3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button75転記2.Click
        WallSpecInput31.Text = Label修耐3.Text
        WallSpecInput33.Text = Label修剛3.Text
        If InStr(WallSpecInput30.Text, StructuralCalc.Messages.nub()) = 0 Then
            WallSpecInput30.Text = WallSpecInput30.Text & StructuralCalc.Messages.nub()
        End If
    End Sub

    ''' <summary>
    ''' Copies the second-column results of the second row into its inputs and marks its description
    ''' box once.
    ''' </summary>
    Private Sub ApplyWallValues4(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button他転記2.Click
        WallSpecInput31.Text = Label修耐4.Text
        WallSpecInput33.Text = Label修剛4.Text
        If InStr(WallSpecInput30.Text, StructuralCalc.Messages.nub()) = 0 Then
            WallSpecInput30.Text = WallSpecInput30.Text & StructuralCalc.Messages.nub()
        End If
    End Sub

End Class
End Namespace
