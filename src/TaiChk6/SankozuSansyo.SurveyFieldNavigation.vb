' Moves keyboard focus between the text boxes of the survey form and shows a specification-number
' caption for the row picked in ListView3. The list handler combines the selected row index with
' SharedState.WorkStyle and the SharedState.TokuYukaSiyo table to set
' SharedState.HorizontalFloorNo. It then chooses the Label仕様番号 text from that number, so any other
' code that reads HorizontalFloorNo sees the value written here. The rest are KeyDown and KeyPress
' handlers for three groups of boxes: applicant details, per-floor survey values and work rows. In
' each group, arrow keys move across a grid of boxes with wrap-around, and Enter moves along a
' fixed cycle. The per-floor KeyPress handlers also drop any character outside a range given by
' Messages calls, except two characters that are allowed through.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '　機能：仕様番号表示処理
    '************************************************************************************************
    Private Sub UpdateSpecNumberLabel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView3.SelectedIndexChanged

        Dim i As Integer
        Dim li As Integer

        ' li stays 0 when nothing is selected, so an empty selection is treated like the first
        ' row. Under WorkStyle 31 that gives HorizontalFloorNo 1.
        li = 0

        ' Each pass overwrites li, so when several rows are selected, only the last index in
        ' SelectedIndices decides the result.
        For i = 0 To ListView3.SelectedItems.Count - 1
            li = CInt(ListView3.SelectedIndices(i).ToString)
        Next

        ' Rows 0–17 map to numbers 1–18 under WorkStyle 31; for example, row 4 gives 5. Under
        ' WorkStyle 32 they give 0. For any other WorkStyle, HorizontalFloorNo keeps the value it
        ' already had, and the label is redrawn from that kept value.
        If li < 18 Then
            If SharedState.WorkStyle = 31 Then
                SharedState.HorizontalFloorNo = li + 1

            ElseIf SharedState.WorkStyle = 32 Then
                SharedState.HorizontalFloorNo = 0

            End If

        ElseIf li > 18 And li < 28 Then
            SharedState.HorizontalFloorNo = 0

        ElseIf li > 28 And li < 34 Then
            If SharedState.WorkStyle = 31 Then
                ' Rows 29–33 read rows 0–4 of column 1 of TokuYukaSiyo. Val returns 0 for text
                ' that does not begin with a number, so a blank or non-numeric entry leads to 0.
                ' For any WorkStyle other than 31 or 32, the earlier value is left in place.
                If Val(SharedState.TokuYukaSiyo(li - 29, 1)) > 0 Then
                    ' Subtracting 9 maps rows 29–33 onto 20–24, the range the second label block
                    ' handles. For example, row 31 checks TokuYukaSiyo(2,1) and, if that is
                    ' positive, gives 22.
                    SharedState.HorizontalFloorNo = li - 9
                Else
                    SharedState.HorizontalFloorNo = 0
                End If

            ElseIf SharedState.WorkStyle = 32 Then
                SharedState.HorizontalFloorNo = 0

            End If

        Else
            SharedState.HorizontalFloorNo = 0

        End If
        '該当条件外で０　位置があっていれば該当番号を表示します。

        If SharedState.HorizontalFloorNo <= 1 Then
            ' Values 0 and 1 share this caption, so every case above that reset the number to 0
            ' shows the same text as floor 1.
            Label仕様番号.Text = Messages.iqy()
        ElseIf SharedState.HorizontalFloorNo <= 18 Then
            ' Each If is tested on its own, and for any value from 2 to 18 exactly one of them
            ' matches.
            If SharedState.HorizontalFloorNo = 2 Then Label仕様番号.Text = Messages.iqz()
            If SharedState.HorizontalFloorNo = 3 Then Label仕様番号.Text = Messages.ira()
            If SharedState.HorizontalFloorNo = 4 Then Label仕様番号.Text = Messages.irb()
            If SharedState.HorizontalFloorNo = 5 Then Label仕様番号.Text = Messages.irc()
            If SharedState.HorizontalFloorNo = 6 Then Label仕様番号.Text = Messages.ird()
            If SharedState.HorizontalFloorNo = 7 Then Label仕様番号.Text = Messages.ire()
            If SharedState.HorizontalFloorNo = 8 Then Label仕様番号.Text = Messages.irf()
            If SharedState.HorizontalFloorNo = 9 Then Label仕様番号.Text = Messages.irg()
            If SharedState.HorizontalFloorNo = 10 Then Label仕様番号.Text = Messages.irh()
            If SharedState.HorizontalFloorNo = 11 Then Label仕様番号.Text = Messages.iri()
            If SharedState.HorizontalFloorNo = 12 Then Label仕様番号.Text = Messages.irj()
            If SharedState.HorizontalFloorNo = 13 Then Label仕様番号.Text = Messages.irk()
            If SharedState.HorizontalFloorNo = 14 Then Label仕様番号.Text = Messages.qib()
            If SharedState.HorizontalFloorNo = 15 Then Label仕様番号.Text = Messages.irl()
            If SharedState.HorizontalFloorNo = 16 Then Label仕様番号.Text = Messages.irm()
            If SharedState.HorizontalFloorNo = 17 Then Label仕様番号.Text = Messages.irn()
            If SharedState.HorizontalFloorNo = 18 Then Label仕様番号.Text = Messages.iro()

        ElseIf SharedState.HorizontalFloorNo >= 20 And SharedState.HorizontalFloorNo <= 24 Then
            If SharedState.HorizontalFloorNo = 20 Then Label仕様番号.Text = Messages.irp()
            If SharedState.HorizontalFloorNo = 21 Then Label仕様番号.Text = Messages.irq()
            If SharedState.HorizontalFloorNo = 22 Then Label仕様番号.Text = Messages.irr()
            If SharedState.HorizontalFloorNo = 23 Then Label仕様番号.Text = Messages.irs()
            If SharedState.HorizontalFloorNo = 24 Then Label仕様番号.Text = Messages.irt()
        End If '仕様番号文字表示

    End Sub


    ''' <summary>
    ''' 氏名 and 名称 form the top row of the applicant group. Left and Right both jump to the other box
    ''' in the row. Up wraps to the phone box at the bottom of the group, and Down goes to 住所
    ''' directly below. Setting Handled stops the arrow key from also being handled by the text box
    ''' itself.
    ''' </summary>
    Private Sub ApplicationNameAArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込氏名.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込電話.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査申込名称.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査申込名称.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査申込住所.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' This is the right-hand box of the top row. Down goes to 所在地 below it, and Up wraps to the
    ''' phone box, the same as from 氏名.
    ''' </summary>
    Private Sub ApplicationNameBArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込名称.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込電話.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査申込氏名.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査申込氏名.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査申込所在地.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 住所 and 所在地 form the second row. Up returns to the box above (氏名), and Down from either box
    ''' leads to the single postal-code box.
    ''' </summary>
    Private Sub ApplicationLocationArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込住所.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込氏名.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査申込所在地.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査申込所在地.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査申込郵番.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to 名称, the box above in the right-hand column. Down meets the left column at 郵番.
    ''' </summary>
    Private Sub ApplicationAddressArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込所在地.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込名称.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査申込住所.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査申込住所.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査申込郵番.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 郵番 and 電話 each sit alone in their row, so Left and Right are swallowed without a focus
    ''' change. That keeps the caret where it is instead of moving it inside the text.
    ''' </summary>
    Private Sub ApplicationPostalArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込郵番.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込住所.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text調査申込電話.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the phone box wraps to 氏名, which closes the vertical loop 氏名 → 住所 → 郵番 → 電話 → 氏名.
    ''' </summary>
    Private Sub ApplicationPhoneArrowNav(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査申込電話.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査申込郵番.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text調査申込氏名.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The Enter handlers for this group form one six-box cycle: 氏名 → 名称 → 住所 → 所在地 → 郵番 → 電話, then
    ''' back to 氏名. ChrW(Keys.Enter) is the carriage-return character. Marking it handled stops it
    ''' from reaching the box, and no other character is filtered here.
    ''' </summary>
    Private Sub FocusApplicantNameOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込氏名.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査申込名称.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusAddressOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込名称.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査申込住所.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusLocationOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込住所.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査申込所在地.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub FocusPostalCodeOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込所在地.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査申込郵番.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The postal-code box hands Enter on to the phone box, the last stop before the cycle wraps.
    ''' </summary>
    Private Sub FocusPhoneOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込郵番.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then

            Text調査申込電話.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the phone box returns to 氏名, closing the six-box cycle.
    ''' </summary>
    Private Sub FocusNameBOnEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査申込電話.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査申込氏名.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The floor boxes sit in two columns, 床 and 小屋, for floors 3 down to 1, with 地階床 alone
    ''' underneath. Left and Right switch between the two boxes of a floor. Up from the top 床 box
    ''' wraps to 地階床 at the bottom.
    ''' </summary>
    Private Sub SurveyFloorArrowNavA(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査３階床.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査地階床.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査３階小屋.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査３階小屋.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査２階床.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' In the 小屋 column, Up from the top box wraps to 1階小屋 instead of 地階床, so going up loops
    ''' through that column's three boxes only.
    ''' </summary>
    Private Sub SurveyFloorArrowNavB(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査３階小屋.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査１階小屋.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査３階床.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査３階床.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査２階小屋.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' This is the middle of the 床 column: Up goes to 3階床, Down goes to 1階床, and Left and Right go
    ''' to the 小屋 box of the same floor.
    ''' </summary>
    Private Sub SurveyFloorArrowNavC(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査２階床.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査３階床.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査２階小屋.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査２階小屋.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査１階床.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub SurveyFloorArrowNavD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査２階小屋.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査３階小屋.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査２階床.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査２階床.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査１階小屋.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from 1階床 goes to 地階床, which continues the 床 column.
    ''' </summary>
    Private Sub SurveyFloorArrowNavE(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査１階床.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査２階床.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査１階小屋.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査１階小屋.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査地階床.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the bottom 小屋 box leaves its column for 地階床, the same target that Down from 1階床
    ''' uses.
    ''' </summary>
    Private Sub SurveyFloorArrowNavF(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査１階小屋.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査２階小屋.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査１階床.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査１階床.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査地階床.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' 地階床 has no partner box, so Left and Right are swallowed. Down wraps to the top of the 床
    ''' column.
    ''' </summary>
    Private Sub SurveyFloorArrowNavG(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査地階床.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査１階床.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text調査３階床.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter follows a seven-box cycle: 3階床 → 2階床 → 1階床 → 地階床 → 3階小屋 → 2階小屋 → 1階小屋, then back to
    ''' 3階床. Any other character is discarded if it falls outside the inclusive range from
    ''' Messages.П() to Messages.hrp(), unless it equals Messages.ilm() or Messages.iln().
    ''' </summary>
    Private Sub SurveyFloorEnterFilterA(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査３階床.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査２階床.Focus()
            e.Handled = True
        Else
            ' The Or is true only for a character strictly below the lower bound or strictly above
            ' the upper bound. Characters inside the range, bounds included, are never marked
            ' handled and reach the box.
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                ' Both comparisons must be unequal before the key is dropped, so either of the two
                ' exempt characters gets through.
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub SurveyFloorEnterFilterB(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査２階床.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査１階床.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub SurveyFloorEnterFilterC(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査１階床.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査地階床.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in 地階床 links the 床 part of the cycle to the 小屋 part.
    ''' </summary>
    Private Sub SurveyFloorEnterFilterD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査地階床.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査３階小屋.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This uses the same filter as the 床 boxes, so all seven floor boxes accept the same set of
    ''' characters.
    ''' </summary>
    Private Sub SurveyFloorEnterFilterE(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査３階小屋.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査２階小屋.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub SurveyFloorEnterFilterF(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査２階小屋.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査１階小屋.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the last 小屋 box closes the loop back to 3階床.
    ''' </summary>
    Private Sub SurveyFloorEnterFilterG(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査１階小屋.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査３階床.Focus()
            e.Handled = True
        Else
            If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
                If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The work boxes form four rows of three columns: type, execution and detail. Rows 1–3 use the
    ''' Survey* boxes, except that the row-3 detail box is Text調査工事内容３. Row 4 uses Text調査工事種別４,
    ''' Text調査工事施工４ and Text調査工事内容４. Right steps type → execution → detail → type, Left steps the
    ''' other way, and Up from row 1 wraps to row 4.
    ''' </summary>
    Private Sub WorkArrowNavA(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkType1Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査工事種別４.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkDetail1Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkExecution1Text.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkType2Text.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The execution column wraps the same way as the type column: Up from row 1 goes to
    ''' Text調査工事施工４.
    ''' </summary>
    Private Sub WorkArrowNavB(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkExecution1Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査工事施工４.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkType1Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkDetail1Text.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkExecution2Text.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The detail column also holds Text調査工事特記 below row 4, so Up from the first detail box wraps
    ''' to that notes box instead of to row 4.
    ''' </summary>
    Private Sub WorkArrowNavC(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkDetail1Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査工事特記.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkExecution1Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkType1Text.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkDetail2Text.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub WorkArrowNavD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkType2Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkType1Text.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkDetail2Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkExecution2Text.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkType3Text.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub WorkArrowNavE(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkExecution2Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkExecution1Text.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkType2Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkDetail2Text.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkExecution3Text.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down moves from the Survey* names to the row-3 detail box, Text調査工事内容３.
    ''' </summary>
    Private Sub WorkArrowNavF(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkDetail2Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkDetail1Text.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkExecution2Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkType2Text.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査工事内容３.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the row-3 type box reaches Text調査工事種別４. Left goes to the row-3 detail box because
    ''' it wraps around the row.
    ''' </summary>
    Private Sub WorkArrowNavG(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkType3Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkType2Text.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査工事内容３.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkExecution3Text.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査工事種別４.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub WorkArrowNavH(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SurveyWorkExecution3Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkExecution2Text.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkType3Text.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査工事内容３.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査工事施工４.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to SurveyWorkDetail2Text, so the detail column stays continuous across the two
    ''' naming styles.
    ''' </summary>
    Private Sub WorkArrowNavI(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査工事内容３.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkDetail2Text.Focus()
                e.Handled = True
            Case Keys.Left
                SurveyWorkExecution3Text.Focus()
                e.Handled = True
            Case Keys.Right
                SurveyWorkType3Text.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査工事内容４.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from row 4 wraps to row 1 in the type column, and Up goes back to row 3.
    ''' </summary>
    Private Sub WorkArrowNavJ(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査工事種別４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkType3Text.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査工事内容４.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査工事施工４.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkType1Text.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps to SurveyWorkExecution1Text, which keeps the execution column a closed loop of
    ''' four boxes.
    ''' </summary>
    Private Sub WorkArrowNavK(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査工事施工４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SurveyWorkExecution3Text.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査工事種別４.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査工事内容４.Focus()
                e.Handled = True
            Case Keys.Down
                SurveyWorkExecution1Text.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down goes to the notes box instead of wrapping, because the notes box sits below the detail
    ''' column.
    ''' </summary>
    Private Sub WorkArrowNavL(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査工事内容４.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査工事内容３.Focus()
                e.Handled = True
            Case Keys.Left
                Text調査工事施工４.Focus()
                e.Handled = True
            Case Keys.Right
                Text調査工事種別４.Focus()
                e.Handled = True
            Case Keys.Down
                Text調査工事特記.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The notes box has no row partners, so Left and Right are swallowed. Down wraps to the top of
    ''' the detail column.
    ''' </summary>
    Private Sub WorkArrowNavM(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text調査工事特記.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text調査工事内容４.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                SurveyWorkDetail1Text.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Enter walks the work grid row by row: type → execution → detail, then on to the next row. It
    ''' ends at 特記 and wraps back to SurveyWorkType1Text, a thirteen-box cycle. Unlike the floor
    ''' boxes, these boxes do no character filtering.
    ''' </summary>
    Private Sub WorkEnterNavA(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkType1Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkExecution1Text.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavB(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkExecution1Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkDetail1Text.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter at the end of a row moves to the first box of the next row.
    ''' </summary>
    Private Sub WorkEnterNavC(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkDetail1Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkType2Text.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkType2Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkExecution2Text.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavE(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkExecution2Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkDetail2Text.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter leaves row 2 for the start of row 3.
    ''' </summary>
    Private Sub WorkEnterNavF(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkDetail2Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkType3Text.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavG(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkType3Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then

            SurveyWorkExecution3Text.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The detail box of row 3 is Text調査工事内容３, so the cycle moves across to the Japanese-named
    ''' boxes here.
    ''' </summary>
    Private Sub WorkEnterNavH(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SurveyWorkExecution3Text.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査工事内容３.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' From the end of row 3, Enter starts row 4 at its type box.
    ''' </summary>
    Private Sub WorkEnterNavI(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査工事内容３.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査工事種別４.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavJ(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査工事種別４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査工事施工４.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub WorkEnterNavK(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査工事施工４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査工事内容４.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After the row-4 detail box, Enter goes to the single notes box.
    ''' </summary>
    Private Sub WorkEnterNavL(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査工事内容４.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Text調査工事特記.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the notes box wraps the cycle back to the first work box.
    ''' </summary>
    Private Sub WorkEnterNavM(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査工事特記.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            SurveyWorkType1Text.Focus()
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
