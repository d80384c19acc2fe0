' Handles the calculate buttons for three exterior and three interior wall faces. Area handlers
' turn a wall length, an opening ratio and a story height into rounded areas written to text
' boxes; weight handlers read those area boxes back and multiply them by summed finish weights.
' Each area handler blanks the matching weight box and may tint its group green, so the area
' button has to be pressed before the weight button for a face to show a current weight. Every
' input goes through Val, so blank or non-numeric text counts as 0, and every result is rounded
' with Fix(x * 100 + 0.9) / 100. The shared _isCalculating2 flag is set True around each write to
' a weight box and is cleared at the end of each handler that gets that far.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '再計算中は「True」とする

    '外壁(１面目)の面積を計算する
    Private Sub CalculateExteriorWallArea1(sender As Object, e As EventArgs) Handles Button外壁面積計算1.Click
        Dim kaiokukei As Single = 0.0     '開口部面積
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 0 Then
            ' Face 1 takes its story height from the box that matches SharedState.Kaidate: 0 uses
            ' the first floor, 1 the second and 2 the third. A zero or blank height shows a
            ' warning and leaves before any box is changed. If Kaidate is none of these values,
            ' tkeitou stays 0 and both areas are written as 0.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Val reads only the leading numeric part of the text, so "2.8m" gives 2.8, and blank
            ' text gives 0, which the check above has already rejected.
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 1 Then
            If Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºλ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightSecondFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 2 Then
            If Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºμ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightThirdFloorTextBox.Text)
        End If

        ' When openings are added, a zero ratio only raises an information message and the
        ' calculation goes on. The later check covers the unchecked case, so a zero ratio produces
        ' exactly one message either way.
        If Check開口部加算1.Checked = True Then
            If Val(Text外壁開口率1.Text) = 0 Then
                MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            ' Non-opening area is length × (1 − ratio) × height and opening area is length × ratio
            ' × height. Each is rounded to hundredths by adding 0.9 hundredth and truncating:
            ' 3.456 → 345.6 + 0.9 = 346.5 → 346 → 3.46, while 3.4505 → 345.95 → 345 → 3.45.
            kaiokuhiganbui = Fix(Val(Text外壁長1.Text) * (1 - Val(Text外壁開口率1.Text)) * tkeitou * 100 + 0.9) / 100
            kaiokukei = Fix(Val(Text外壁長1.Text) * Val(Text外壁開口率1.Text) * tkeitou * 100 + 0.9) / 100
            Text外壁開口面積1.Text = Format(kaiokukei, Messages.ieo())
        End If

        If Val(Text外壁開口率1.Text) = 0 AndAlso Check開口部加算1.Checked = False Then
            MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        ' Both areas are recomputed here whether or not the checkbox is on, so the opening-area
        ' box is filled in both cases, although the weight handler reads it only when openings are
        ' added.
        kaiokuhiganbui = Fix(Val(Text外壁長1.Text) * (1 - Val(Text外壁開口率1.Text)) * tkeitou * 100 + 0.9) / 100
        kaiokukei = Fix(Val(Text外壁長1.Text) * Val(Text外壁開口率1.Text) * tkeitou * 100 + 0.9) / 100
        Text外壁開口面積1.Text = Format(kaiokukei, Messages.ieo())
        Text外壁面積1.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        ' Blanking the weight marks this face's weight as out of date until its weight button is
        ' pressed. With Check未計算 on, the group is tinted light green (230, 255, 230), and the
        ' weight handler restores the Control colour only when the new weight is above 0.
        Text外壁重量1.Text = ""
        If Check未計算.Checked = True Then
            Group外壁重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '外壁(２面目)の面積を計算する
    Private Sub CalculateExteriorWallArea2(sender As Object, e As EventArgs) Handles Button外壁面積計算2.Click
        Dim kaiokukei As Single = 0.0     '開口部面積
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 1 Then
            ' Face 2 has one fewer height choice: Kaidate 1 reads the first-floor box and Kaidate
            ' 2 the second-floor box. With any other Kaidate, no height is read, no warning is
            ' shown and both areas come out as 0.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 2 Then
            If Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºλ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightSecondFloorTextBox.Text)
        End If

        If Check開口部加算2.Checked = True Then     '開口部を他の壁面と同じ扱いとする
            If Val(Text外壁開口率2.Text) = 0 Then
                MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            kaiokuhiganbui = Fix(Val(Text外壁長2.Text) * (1 - Val(Text外壁開口率2.Text)) * tkeitou * 100 + 0.9) / 100
            kaiokukei = Fix(Val(Text外壁長2.Text) * Val(Text外壁開口率2.Text) * tkeitou * 100 + 0.9) / 100
            Text外壁開口面積2.Text = Format(kaiokukei, Messages.ieo())
        End If

        If Val(Text外壁開口率2.Text) = 0 AndAlso Check開口部加算2.Checked = False Then
            MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        ' Same ratio handling and rounding as face 1. For example, length 10, ratio 0.25 and
        ' height 3 give 10 × 0.75 × 3 = 22.50 non-opening area and 10 × 0.25 × 3 = 7.50 opening
        ' area.
        kaiokuhiganbui = Fix(Val(Text外壁長2.Text) * (1 - Val(Text外壁開口率2.Text)) * tkeitou * 100 + 0.9) / 100
        kaiokukei = Fix(Val(Text外壁長2.Text) * Val(Text外壁開口率2.Text) * tkeitou * 100 + 0.9) / 100
        Text外壁開口面積2.Text = Format(kaiokukei, Messages.ieo())
        Text外壁面積2.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        Text外壁重量2.Text = ""
        If Check未計算.Checked = True Then
            Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '外壁(３面目)の面積を計算する
    Private Sub CalculateExteriorWallArea3(sender As Object, e As EventArgs) Handles Button外壁面積計算3.Click
        Dim kaiokukei As Single = 0.0     '開口部面積
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 2 Then
            ' Face 3 reads a height only when Kaidate is 2, and then from the first-floor box. For
            ' any other Kaidate, both areas are written as 0 and no warning appears.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        End If

        If Check開口部加算3.Checked = True Then     '開口部を他の壁面と同じ扱いとする
            If Val(Text外壁開口率3.Text) = 0 Then
                MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            kaiokuhiganbui = Fix(Val(Text外壁長3.Text) * (1 - Val(Text外壁開口率3.Text)) * tkeitou * 100 + 0.9) / 100
            kaiokukei = Fix(Val(Text外壁長3.Text) * Val(Text外壁開口率3.Text) * tkeitou * 100 + 0.9) / 100
            Text外壁開口面積3.Text = Format(kaiokukei, Messages.ieo())
        End If

        If Val(Text外壁開口率3.Text) = 0 AndAlso Check開口部加算3.Checked = False Then
            MessageBox.Show(Messages.ºν(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        kaiokuhiganbui = Fix(Val(Text外壁長3.Text) * (1 - Val(Text外壁開口率3.Text)) * tkeitou * 100 + 0.9) / 100
        kaiokukei = Fix(Val(Text外壁長3.Text) * Val(Text外壁開口率3.Text) * tkeitou * 100 + 0.9) / 100
        Text外壁開口面積3.Text = Format(kaiokukei, Messages.ieo())
        Text外壁面積3.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        Text外壁重量3.Text = ""
        If Check未計算.Checked = True Then
            Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '内壁(１面目)の面積を計算する
    Private Sub CalculateInteriorWallArea1(sender As Object, e As EventArgs) Handles Button内壁面積計算1.Click
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 0 Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 1 Then
            If Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºλ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightSecondFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 2 Then
            If Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºμ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightThirdFloorTextBox.Text)
        End If

        ' Interior faces use the same height selection as the exterior face with the same number,
        ' but they keep no opening area. Only length × (1 − ratio) × height is stored, and a zero
        ' ratio raises no message.
        kaiokuhiganbui = Fix(Val(Text内壁長1.Text) * (1 - Val(Text内壁開口率1.Text)) * tkeitou * 100 + 0.9) / 100
        Text内壁面積1.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        Text内壁重量1.Text = ""
        If Check未計算.Checked = True Then
            Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '内壁(２面目)の面積を計算する
    Private Sub CalculateInteriorWallArea2(sender As Object, e As EventArgs) Handles Button内壁面積計算2.Click
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 1 Then
            ' Like interior face 1, except that the height comes only from Kaidate 1 (first-floor
            ' box) or Kaidate 2 (second-floor box); any other value gives an area of 0.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        ElseIf SharedState.Kaidate = 2 Then
            If Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºλ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightSecondFloorTextBox.Text)
        End If

        kaiokuhiganbui = Fix(Val(Text内壁長2.Text) * (1 - Val(Text内壁開口率2.Text)) * tkeitou * 100 + 0.9) / 100
        Text内壁面積2.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        Text内壁重量2.Text = ""
        If Check未計算.Checked = True Then
            Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '内壁(３面目)の面積を計算する
    Private Sub CalculateInteriorWallArea3(sender As Object, e As EventArgs) Handles Button内壁面積計算3.Click
        Dim kaiokuhiganbui As Single = 0.0     '開口部非含部面積
        Dim tkeitou As Single = 0.0         '達計階高

        '階高が入っていない場合警告してはじく
        If SharedState.Kaidate = 2 Then
            ' Reads a height only when Kaidate is 2, taken from the first-floor box; otherwise the
            ' area is 0 with no warning.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºκ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            tkeitou = Val(StoryHeightFirstFloorTextBox.Text)
        End If

        kaiokuhiganbui = Fix(Val(Text内壁長3.Text) * (1 - Val(Text内壁開口率3.Text)) * tkeitou * 100 + 0.9) / 100
        Text内壁面積3.Text = Format(kaiokuhiganbui, Messages.ieo())
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        Text内壁重量3.Text = ""
        If Check未計算.Checked = True Then
            Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub

    '外壁（１面目）の重量を計算する
    Private Sub UpdateExteriorWeight1(sender As Object, e As EventArgs) Handles Button外壁重量計算1.Click
        Dim kaiokuryou As Single = 0.0      '開口部重量
        Dim nurimenryou As Single = 0.0     '塗面部重量
        Dim soukei As Single = 0.0          '外壁重量合計
        Dim hensai As Single = 0.0

        ' The flag is raised before any box is written, so the edits here and those inside
        ' RefreshWeightDisplay all happen while it is True. It is cleared only after the total has
        ' been refreshed.
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '軒上壁面積があった場合いちおうメッセージを出す
        If Val(Text軒上壁面積11.Text) > 0 Then
            ' A positive eaves-wall area triggers a message and a side calculation. The four
            ' finish weights are multiplied by that area, rounded and shown beside it, but that
            ' value is not added into this face's weight total.
            MessageBox.Show(Messages.ºι(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            '軒上壁面積が変更されていた場合内訳にも反映する
            hensai = (Val(Text外壁仕上重量11.Text) + Val(Text外壁仕上重量12.Text) + _
                      Val(Text外壁仕上重量13.Text) + Val(Text外壁仕上重量14.Text)) * _
                      Val(Text軒上壁面積11.Text)
            hensai = Fix(hensai * 100 + 0.9) / 100
            ' The entered eaves area is reformatted in place. A zero, negative or blank entry
            ' clears both eaves boxes instead.
            Text軒上壁面積11.Text = Format(Val(Text軒上壁面積11.Text), Messages.ieo()) 'フォーマットをかける
            Text軒上壁面積12.Text = Format(hensai, Messages.ieo()) 'フォーマットをかける
        Else        '０だった場合は、空にしておく
            Text軒上壁面積11.Text = ""
            Text軒上壁面積12.Text = ""
        End If
        '内訳部分の分（開口部を除く）を計算する
        nurimenryou = (Val(Text外壁仕上重量11.Text) + Val(Text外壁仕上重量12.Text) + _
                       Val(Text外壁仕上重量13.Text) + Val(Text外壁仕上重量14.Text)) * _
                       Val(Text外壁面積1.Text)
        '開口部を加算する場合、開口部分も計算する
        If Check開口部加算1.Checked = True Then    '開口部を他の壁面と同じ扱いとする場合
            ' The opening weight uses the fifth finish weight against the stored opening area. It
            ' is included only when openings are added; otherwise kaiokuryou stays 0, so the
            ' opening area box has no effect on the total.
            kaiokuryou = Val(Text外壁仕上重量15.Text) * _
                         Val(Text外壁開口面積1.Text)
        End If
        ' Example: finishes 0.3 + 0.2 + 0 + 0 over an area of 22.5 give 11.25. Adding 0.4 × 7.5 =
        ' 3.00 for openings gives 14.25, and 1425 + 0.9 truncates back to 14.25.
        soukei = Fix((nurimenryou + kaiokuryou) * 100 + 0.9) / 100
        Text外壁重量1.Text = Format(soukei, Messages.ieo())
        ' A total of 0 leaves any green not-calculated tint in place, while a positive total
        ' resets the group to the default Control colour.
        If soukei > 0 Then
            Group外壁重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        '達計重量を計算、警告
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

    '外壁（２面目）の重量を計算する
    Private Sub UpdateExteriorWeight2(sender As Object, e As EventArgs) Handles Button外壁重量計算2.Click
        Dim kaiokuryou As Single = 0.0      '開口部重量
        Dim nurimenryou As Single = 0.0     '塗面部重量
        Dim soukei As Single = 0.0          '外壁重量合計
        Dim hensai As Single = 0.0

        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '軒上壁面積があった場合いちおうメッセージを出す
        If Val(Text軒上壁面積21.Text) > 0 Then
            ' Same steps as face 1, using the 2x finish, eaves and area boxes; the eaves value is
            ' again shown only and kept out of soukei.
            MessageBox.Show(Messages.ºι(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            '軒上壁面積が変更されていた場合内訳にも反映する
            hensai = (Val(Text外壁仕上重量21.Text) + Val(Text外壁仕上重量22.Text) + _
                      Val(Text外壁仕上重量23.Text) + Val(Text外壁仕上重量24.Text)) * _
                      Val(Text軒上壁面積21.Text)
            hensai = Fix(hensai * 100 + 0.9) / 100
            Text軒上壁面積21.Text = Format(Val(Text軒上壁面積21.Text), Messages.ieo()) 'フォーマットをかける
            Text軒上壁面積22.Text = Format(hensai, Messages.ieo()) 'フォーマットをかける
        Else        '０だった場合は、空にしておく
            Text軒上壁面積21.Text = ""
            Text軒上壁面積22.Text = ""
        End If
        '内訳部分の分（開口部を除く）を計算する
        nurimenryou = (Val(Text外壁仕上重量21.Text) + Val(Text外壁仕上重量22.Text) + _
                       Val(Text外壁仕上重量23.Text) + Val(Text外壁仕上重量24.Text)) * _
                       Val(Text外壁面積2.Text)
        '開口部を加算する場合、開口部分も計算する
        If Check開口部加算2.Checked = True Then    '開口部を他の壁面と同じ扱いとする場合
            ' The opening weight comes from the 25 finish box and is counted only when Check開口部加算2
            ' is on.
            kaiokuryou = Val(Text外壁仕上重量25.Text) * _
                         Val(Text外壁開口面積2.Text)
        End If
        soukei = Fix((nurimenryou + kaiokuryou) * 100 + 0.9) / 100
        Text外壁重量2.Text = Format(soukei, Messages.ieo())
        If soukei > 0 Then
            Group外壁重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        '達計重量を計算、警告
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

    '外壁（３面目）の重量を計算する
    Private Sub UpdateExteriorWeight3(sender As Object, e As EventArgs) Handles Button外壁重量計算3.Click
        Dim kaiokuryou As Single = 0.0      '開口部重量
        Dim nurimenryou As Single = 0.0     '塗面部重量
        Dim soukei As Single = 0.0          '外壁重量合計
        Dim hensai As Single = 0.0

        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '軒上壁面積があった場合いちおうメッセージを出す
        If Val(Text軒上壁面積31.Text) > 0 Then
            ' Same steps as face 1, using the 3x boxes; the eaves weight is shown but not summed.
            MessageBox.Show(Messages.ºι(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            '軒上壁面積が変更されていた場合内訳にも反映する
            hensai = (Val(Text外壁仕上重量31.Text) + Val(Text外壁仕上重量32.Text) + _
                      Val(Text外壁仕上重量33.Text) + Val(Text外壁仕上重量34.Text)) * _
                      Val(Text軒上壁面積31.Text)
            hensai = Fix(hensai * 100 + 0.9) / 100
            Text軒上壁面積31.Text = Format(Val(Text軒上壁面積31.Text), Messages.ieo()) 'フォーマットをかける
            Text軒上壁面積32.Text = Format(hensai, Messages.ieo()) 'フォーマットをかける
        Else        '０だった場合は、空にしておく
            Text軒上壁面積31.Text = ""
            Text軒上壁面積32.Text = ""
        End If
        '内訳部分の分（開口部を除く）を計算する
        nurimenryou = (Val(Text外壁仕上重量31.Text) + Val(Text外壁仕上重量32.Text) + _
                       Val(Text外壁仕上重量33.Text) + Val(Text外壁仕上重量34.Text)) * _
                       Val(Text外壁面積3.Text)
        '開口部を加算する場合、開口部分も計算する
        If Check開口部加算3.Checked = True Then    '開口部を他の壁面と同じ扱いとする場合
            ' The opening weight comes from the 35 finish box and is counted only when Check開口部加算3
            ' is on.
            kaiokuryou = Val(Text外壁仕上重量35.Text) * _
                         Val(Text外壁開口面積3.Text)
        End If
        soukei = Fix((nurimenryou + kaiokuryou) * 100 + 0.9) / 100
        Text外壁重量3.Text = Format(soukei, Messages.ieo())
        If soukei > 0 Then
            Group外壁重量3.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        '達計重量を計算、警告
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

    '内壁（１面目）の重量を計算する
    Private Sub UpdateInteriorWeight1(sender As Object, e As EventArgs) Handles Button内壁重量計算1.Click
        Dim soukei As Single = 0.0          '内壁重量合計

        ' Interior weights have no eaves or opening part, so only the flag, the sum, the colour
        ' reset and the total refresh remain.
        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '内訳部分の分を計算する
        soukei = (Val(Text内壁仕上重量11.Text) + Val(Text内壁仕上重量12.Text) + _
                  Val(Text内壁仕上重量13.Text)) * _
                  Val(Text内壁面積1.Text)
        ' Interior weight is three finish weights times the interior area, rounded like the
        ' exterior total. For example, (0.1 + 0.15 + 0) × 20 = 5, and 500 + 0.9 truncates to 5.00.
        soukei = Fix(soukei * 100 + 0.9) / 100
        Text内壁重量1.Text = Format(soukei, Messages.ieo())
        ' As with exterior faces, a zero weight keeps the green tint set by the area handler.
        If soukei > 0 Then
            Group内壁重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If

        '達計重量を計算、警告
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

    '内壁（２面目）の重量を計算する
    Private Sub UpdateInteriorWeight2(sender As Object, e As EventArgs) Handles Button内壁重量計算2.Click
        Dim soukei As Single = 0.0          '内壁重量合計

        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '内訳部分の分を計算する
        soukei = (Val(Text内壁仕上重量21.Text) + Val(Text内壁仕上重量22.Text) + _
                  Val(Text内壁仕上重量23.Text)) * _
                  Val(Text内壁面積2.Text)
        ' Same as interior face 1, using the 2x finish boxes and Text内壁面積2; a blank area gives 0.
        soukei = Fix(soukei * 100 + 0.9) / 100
        Text内壁重量2.Text = Format(soukei, Messages.ieo())
        If soukei > 0 Then
            Group内壁重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If

        '達計重量を計算、警告
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

    '内壁（３面目）の重量を計算する
    Private Sub UpdateInteriorWeight3(sender As Object, e As EventArgs) Handles Button内壁重量計算3.Click
        Dim soukei As Single = 0.0          '内壁重量合計

        _isCalculating2 = True     '再計算時には下のルーチンをスルー
        '内訳部分の分を計算する
        soukei = (Val(Text内壁仕上重量31.Text) + Val(Text内壁仕上重量32.Text) + _
                  Val(Text内壁仕上重量33.Text)) * _
                  Val(Text内壁面積3.Text)
        ' Same as interior face 1, using the 3x finish boxes and Text内壁面積3.
        soukei = Fix(soukei * 100 + 0.9) / 100
        Text内壁重量3.Text = Format(soukei, Messages.ieo())
        If soukei > 0 Then
            Group内壁重量3.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If

        '達計重量を計算、警告
        RefreshWeightDisplay()
        ' The flag is cleared only after RefreshWeightDisplay returns, matching every other weight
        ' handler.
        _isCalculating2 = False
    End Sub

End Class

End Namespace
