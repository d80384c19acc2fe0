' Five button handlers each add up the length of the wall lines for one floor, taken from
' SharedState.KabetyoData, and write the total into a length textbox. A row matches when column 0
' equals the floor and column 7 equals the wall kind: 1 in the exterior handlers and 2 in the
' interior ones. Columns 1 and 2 hold one end point and columns 4 and 5 the other. Each handler
' first scans for one matching row; if there is none, it shows a message, blanks its boxes and
' returns, otherwise it sums, rounds, formats and blanks the weight and area boxes. All five
' handlers share _isCalculating2, which is set True on entry and back to False on both return
' paths.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Picks floor 1 or 2 from SharedState.Kaidate and fills the ...2 boxes with that floor's total
  ''' exterior wall length.
  ''' </summary>
  Private Sub CalculateExteriorWallLength2(sender As System.Object, e As System.EventArgs) Handles Button外壁長計算2.Click
    Dim i As Integer = 0
    Dim len As Single
    Dim len2 As Single
    Dim kaitemp As Integer
    len = 0
    len2 = 0
    _isCalculating2 = True

    ' A Kaidate other than 1 or 2 leaves kaitemp at its default of 0, so only floor-0 rows can
    ' match and neither message below is shown.
    If SharedState.Kaidate = 1 Then
      kaitemp = 1
    ElseIf SharedState.Kaidate = 2 Then
      kaitemp = 2
    End If

    '有効な外壁線が存在するかチェックをする。

    For i = 0 To SharedState.KabetyoCount - 1
      ' Stops at the first exterior line on the chosen floor; if there is none, the loop runs out
      ' and leaves i equal to KabetyoCount, which the next test relies on.
      If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 1 Then Exit For
    Next i

    ' With KabetyoCount 0 the loop body never runs and i stays 0, so an empty table also takes
    ' this branch.
    If i = SharedState.KabetyoCount Then
      '有効な外壁線が一本も存在しない場合
      If kaitemp = 2 Then
        MessageBox.Show(Messages.NoOuterWallSecondFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      ElseIf kaitemp = 1 Then
        MessageBox.Show(Messages.NoOuterWallFirstFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      End If

      ' Blanks every result box of this group, so no earlier figure stays on screen after the
      ' message.
      Me.Text外壁重量2.Text = ""
      Me.Text外壁長2.Text = ""
      Me.Text外壁面積2.Text = ""
      Me.Text外壁開口面積2.Text = ""
      ' The tint is applied only while Check未計算 is checked; nothing here restores the previous
      ' colour.
      If Me.Check未計算.Checked = True Then
        Me.Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
      End If
      _isCalculating2 = False
      Exit Sub
    End If

    ' Uses the same row filter as the scan above, so every line counted is one that would have
    ' made the scan succeed.
    For i = 0 To SharedState.KabetyoCount - 1
      If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 1 Then
        ' Equal second coordinates mean a horizontal line, measured by the difference of the first
        ' coordinates; equal first coordinates, tested next, mean a vertical line.
        If SharedState.KabetyoData(i, 2) = SharedState.KabetyoData(i, 5) Then
          len = len + Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))
        ElseIf SharedState.KabetyoData(i, 1) = SharedState.KabetyoData(i, 4) Then
          len = len + Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))
        Else
          ' A sloped line gets its straight-line distance; for example, end points (0,0) and
          ' (3000,4000) give sqrt(3000^2 + 4000^2) = 5000. Math.Sqrt returns a Double, which is
          ' narrowed into the Single len2.
          len2 = Math.Sqrt((Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))) ^ 2 + (Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))) ^ 2)
          len = len + len2
        End If
      End If
    Next i

    ' Divides the total by 1000 and keeps two decimals, rounding up unless the part cut off is
    ' under 10 raw units. For example, 12345 gives Fix(1234.5 + 0.9) = 1235, shown as 12.35, while
    ' 12340 gives Fix(1234.9) = 1234, shown as 12.34.
    len = Fix(len / (10) + 0.9) / 100

    Me.Text外壁長2.Text = Format(len, Messages.LengthFormat())

    ' Only the length is filled in; the weight, area and opening-area boxes are blanked after each
    ' new length.
    Me.Text外壁重量2.Text = ""
    Me.Text外壁面積2.Text = ""
    Me.Text外壁開口面積2.Text = ""

    If Me.Check未計算.Checked = True Then
      Me.Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
    End If

    ' Reset here as well as on the early return.
    _isCalculating2 = False
  End Sub

  ''' <summary>
  ''' Same as CalculateExteriorWallLength2, but the floor is always 1 and the results go to the ...3 fields.
  ''' </summary>
  Private Sub CalculateExteriorWallLength3(sender As System.Object, e As System.EventArgs) Handles Button外壁長計算3.Click
    Dim i As Integer = 0
    Dim len As Single
    Dim len2 As Single
    Dim kaitemp As Integer
    len = 0
    len2 = 0
    _isCalculating2 = True

    ' The floor is fixed at 1, whatever Kaidate holds.
    kaitemp = 1

    '有効な外壁線が存在するかチェックをする。

    For i = 0 To SharedState.KabetyoCount - 1
      If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 1 Then Exit For
    Next i

    ' Only the first-floor message can appear here, since kaitemp is always 1.
    If i = SharedState.KabetyoCount Then
      '有効な外壁線が一本も存在しない場合
      MessageBox.Show(Messages.NoOuterWallFirstFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

      Me.Text外壁重量3.Text = ""
      Me.Text外壁長3.Text = ""
      Me.Text外壁面積3.Text = ""
      If Me.Check未計算.Checked = True Then
        Me.Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
      End If
      _isCalculating2 = False
      Exit Sub
    End If

    For i = 0 To SharedState.KabetyoCount - 1
      If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 1 Then
        If SharedState.KabetyoData(i, 2) = SharedState.KabetyoData(i, 5) Then
          len = len + Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))
        ElseIf SharedState.KabetyoData(i, 1) = SharedState.KabetyoData(i, 4) Then
          len = len + Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))
        Else
          len2 = Math.Sqrt((Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))) ^ 2 + (Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))) ^ 2)
          len = len + len2
        End If
      End If
    Next i

    ' The same rounding as the ...2 handler: the total divided by 1000 to two decimals, rounded up
    ' unless under 10 units are cut off.
    len = Fix(len / (10) + 0.9) / 100

    Me.Text外壁長3.Text = Format(len, Messages.LengthFormat())

    ' On this path only the weight box is blanked next to the new length.
    Me.Text外壁重量3.Text = ""

    If Me.Check未計算.Checked = True Then
      Me.Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
    End If

    _isCalculating2 = False
  End Sub

    ''' <summary>
    ''' Adds up the inner-wall lines (column 7 = 2) into the ...1 boxes, on the floor one above
    ''' SharedState.Kaidate.
    ''' </summary>
    Private Sub CalculateInteriorWallLength1(sender As Object, e As System.EventArgs) Handles Button内壁長計算1.Click
        Dim i As Integer = 0
        Dim len As Single
        Dim len2 As Single
        Dim kaitemp As Integer
        len = 0
        len2 = 0
        _isCalculating2 = True

        ' Kaidate 1 selects floor 2 and Kaidate 2 selects floor 3; the messages below cover floors
        ' 1 to 3, so Kaidate 0 would reach the first-floor message.
        kaitemp = SharedState.Kaidate + 1

        '有効な内壁線が存在するかチェックをする。

        For i = 0 To SharedState.KabetyoCount - 1
            ' Matches inner-wall rows only; exiting early leaves i below KabetyoCount.
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then Exit For
        Next i

        If i = SharedState.KabetyoCount Then
            '有効な内壁線が一本も存在しない場合

            If kaitemp = 3 Then
                MessageBox.Show(Messages.NoInnerWallThirdFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf kaitemp = 2 Then
                MessageBox.Show(Messages.NoInnerWallSecondFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf kaitemp = 1 Then
                MessageBox.Show(Messages.NoInnerWallFirstFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            Me.Text内壁重量1.Text = ""
            Me.Text内壁長1.Text = ""
            Me.Text内壁面積1.Text = ""
            If Check未計算.Checked = True Then
                Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If

            _isCalculating2 = False
            Exit Sub
        End If

        ' Horizontal, vertical and sloped lines are measured the same way as in the exterior
        ' handlers.
        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then
                If SharedState.KabetyoData(i, 2) = SharedState.KabetyoData(i, 5) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))
                ElseIf SharedState.KabetyoData(i, 1) = SharedState.KabetyoData(i, 4) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))
                Else
                    len2 = Math.Sqrt((Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))) ^ 2 + (Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))) ^ 2)
                    len = len + len2
                End If
            End If
        Next i

        ' For example, a total of 999 gives Fix(99.9 + 0.9) = 100, shown as 1.00, so a total just
        ' under 1000 units rounds up to a whole unit.
        len = Fix(len / (10) + 0.9) / 100

        Me.Text内壁長1.Text = Format(len, Messages.LengthFormat())

        ' Weight and area are blanked after each new length; the group tint below depends only on
        ' Check未計算.
        Me.Text内壁重量1.Text = ""
        Me.Text内壁面積1.Text = ""

        If Me.Check未計算.Checked = True Then
            Me.Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    ''' <summary>
    ''' Totals the inner-wall lines of floor 1 or 2, chosen by Kaidate as in CalculateExteriorWallLength2,
    ''' into the ...2 fields.
    ''' </summary>
    Private Sub CalculateInteriorWallLength2(sender As Object, e As System.EventArgs) Handles Button内壁長計算2.Click
        Dim i As Integer = 0
        Dim len As Single
        Dim len2 As Single
        Dim kaitemp As Integer
        len = 0
        len2 = 0
        _isCalculating2 = True

        ' As in the exterior ...2 handler, a Kaidate outside 1 and 2 leaves kaitemp at 0.
        If SharedState.Kaidate = 1 Then
            kaitemp = 1
        ElseIf SharedState.Kaidate = 2 Then
            kaitemp = 2
        End If

        '有効な内壁線が存在するかチェックをする。

        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then Exit For
        Next i

        ' Reached both when the table is empty and when no inner line lies on the chosen floor.
        If i = SharedState.KabetyoCount Then
            '有効な内壁線が一本も存在しない場合
            If kaitemp = 2 Then
                MessageBox.Show(Messages.NoInnerWallSecondFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf kaitemp = 1 Then
                MessageBox.Show(Messages.NoInnerWallFirstFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            Me.Text内壁重量2.Text = ""
            Me.Text内壁長2.Text = ""
            Me.Text内壁面積2.Text = ""
            If Check未計算.Checked = True Then
                Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If

            _isCalculating2 = False
            Exit Sub
        End If

        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then
                If SharedState.KabetyoData(i, 2) = SharedState.KabetyoData(i, 5) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))
                ElseIf SharedState.KabetyoData(i, 1) = SharedState.KabetyoData(i, 4) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))
                Else
                    len2 = Math.Sqrt((Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))) ^ 2 + (Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))) ^ 2)
                    len = len + len2
                End If
            End If
        Next i

        ' For example, a single inner wall of 3600 units gives Fix(360 + 0.9) / 100 = 3.6, which
        ' Messages.LengthFormat then formats.
        len = Fix(len / (10) + 0.9) / 100

        Me.Text内壁長2.Text = Format(len, Messages.LengthFormat())

        Me.Text内壁重量2.Text = ""
        Me.Text内壁面積2.Text = ""

        If Check未計算.Checked = True Then
            Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    ''' <summary>
    ''' Adds up the first-floor inner-wall lines into the ...3 boxes, ignoring Kaidate.
    ''' </summary>
    Private Sub CalculateInteriorWallLength3(sender As Object, e As System.EventArgs) Handles Button内壁長計算3.Click
        Dim i As Integer = 0
        Dim len As Single
        Dim len2 As Single
        Dim kaitemp As Integer
        len = 0
        len2 = 0
        _isCalculating2 = True

        kaitemp = 1

        '有効な内壁線が存在するかチェックをする。

        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then Exit For
        Next i

        ' Only the first-floor message can appear, since the floor is fixed at 1.
        If i = SharedState.KabetyoCount Then
            '有効な内壁線が一本も存在しない場合
            MessageBox.Show(Messages.NoInnerWallFirstFloor(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Me.Text内壁重量3.Text = ""
            Me.Text内壁長3.Text = ""
            Me.Text内壁面積3.Text = ""
            If Check未計算.Checked = True Then
                Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)
            End If

            _isCalculating2 = False
            Exit Sub
        End If

        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = kaitemp And SharedState.KabetyoData(i, 7) = 2 Then
                If SharedState.KabetyoData(i, 2) = SharedState.KabetyoData(i, 5) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))
                ElseIf SharedState.KabetyoData(i, 1) = SharedState.KabetyoData(i, 4) Then
                    len = len + Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))
                Else
                    len2 = Math.Sqrt((Math.Abs(SharedState.KabetyoData(i, 1) - SharedState.KabetyoData(i, 4))) ^ 2 + (Math.Abs(SharedState.KabetyoData(i, 2) - SharedState.KabetyoData(i, 5))) ^ 2)
                    len = len + len2
                End If
            End If
        Next i

        ' The same rounding as in the other handlers: divided by 1000, two decimals, rounded up
        ' unless under 10 units are cut off.
        len = Fix(len / (10) + 0.9) / 100

        Me.Text内壁長3.Text = Format(len, Messages.LengthFormat())

        ' On this path only the weight box is blanked next to the new length.
        Me.Text内壁重量3.Text = ""

        If Me.Check未計算.Checked = True Then
            Me.Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)
        End If
        ' Cleared last, after every box of the group has been written.
        _isCalculating2 = False
    End Sub

  End Class
End Namespace
