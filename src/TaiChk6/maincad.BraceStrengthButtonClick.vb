' Works as a two-press toggle on the brace strength button. It first checks the numeric inputs and
' requires the wall description in WallSpecInput20 to contain the wood wall name. On the first
' press the button caption changes to its in-progress text, and preset multiplier texts chosen
' from keywords in the description are written into WallSpecChangeTextBox41 (and into
' WallSpecChangeTextBox43 when TaiShindan is 2). On the second press the caption is restored, and
' both boxes are overwritten with values calculated from the opening width, the second quantity
' and the wall multiplier.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' The button caption is the only state kept between presses, so the branch taken depends on
    ''' what the caption currently reads.
    ''' </summary>
    Private Sub Button筋かい耐力計算_Click(sender As System.Object, e As System.EventArgs) Handles Button筋かい耐力計算.Click
        Dim Kaikuti, joril, KabeBairitu, KabeKijyun As Single
        Dim Jyusann As Single = 0
        '計算条件の取得
        If SharedState.TaiShindan = 1 Then
            ' In mode 1 only the opening width and multiplier are required, so WallSpecInput23 may
            ' be zero here and is later read as 0.
            If Val(WallSpecInput21.Text) = 0 Or _
               Val(WallSpecInput22.Text) = 0 Then Exit Sub
        Else
            ' Every mode other than 1 also needs WallSpecInput23, so any zero or non-numeric field
            ' silently ends the click with no message.
            If Val(WallSpecInput21.Text) = 0 Or _
                    Val(WallSpecInput22.Text) = 0 Or _
                    Val(WallSpecInput23.Text) = 0 Then Exit Sub
        End If

        '壁身であることの確認
        If InStr(WallSpecInput20.Text, Messages.壁名３_木) = 0 Then
            ' Non-wood walls get an informational box and no change to either output field.
            MessageBox.Show(Messages.警告_木ｽﾀ, Messages.警告, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Comparing against the idle caption decides whether this press fills presets or computes
        ' results.
        If Button筋かい耐力計算.Text = Messages.文字_必壁開口 Then

            '計算ボタンを計算中にする
            Button筋かい耐力計算.Text = Messages.文字_必壁開口中
            If InStr(WallSpecInput20.Text, Messages.壁名３_木) > 0 Then '有筋かい壁+筋違い
                If InStr(WallSpecInput20.Text, Messages.下地名１_筋違い) > 0 Then
                    If InStr(WallSpecInput20.Text, Messages.壁大分類３_腰壁) > 0 Then         '腰壁用
                        WallSpecChangeTextBox41.Text = Messages.倍率６３
                    ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直) > 0 Then   '垂直筋違い追加
                        WallSpecChangeTextBox41.Text = Messages.倍率７７
                    ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直たすき) > 0 Then   '垂直たすき筋違い追加
                        WallSpecChangeTextBox41.Text = Messages.倍率７８
                    End If
                ElseIf InStr(WallSpecInput20.Text, Messages.下地名１_その他筋違い) > 0 Then
                    If InStr(WallSpecInput20.Text, Messages.壁大分類３_腰壁) > 0 Then    '腰壁用
                        WallSpecChangeTextBox41.Text = Messages.倍率７８
                    ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直) > 0 Then    '垂直用
                        WallSpecChangeTextBox41.Text = Messages.倍率７６
                    ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直たすき) > 0 Then    '垂直たすき用
                        WallSpecChangeTextBox41.Text = Messages.倍率７９
                    End If
                End If
            End If
            '以下大壁タイプの場合の処理
            If SharedState.TaiShindan = 2 Then           '必要壁開口の時の処理追加
                ' Only mode 2 also fills WallSpecChangeTextBox43; in other modes that box keeps
                ' its previous text on this press.
                If InStr(WallSpecInput20.Text, Messages.壁名３_木) > 0 Then '木製のとき
                    If InStr(WallSpecInput20.Text, Messages.下地名１_筋違い) > 0 Then '筋違いのとき
                        If InStr(WallSpecInput20.Text, Messages.壁大分類３_腰壁) > 0 Then   '腰壁用
                            WallSpecChangeTextBox43.Text = Messages.倍率７１
                        ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直) > 0 Then   '垂直筋違い追加
                            WallSpecChangeTextBox43.Text = Messages.倍率７９_大壁
                        ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直たすき) > 0 Then   '垂直たすき筋違い追加
                            WallSpecChangeTextBox43.Text = Messages.倍率８０
                        End If
                    ElseIf InStr(WallSpecInput20.Text, Messages.下地名１_その他筋違い) > 0 Then ' その他筋違いのとき
                        If InStr(WallSpecInput20.Text, Messages.壁大分類３_腰壁) > 0 Then    '腰壁用
                            WallSpecChangeTextBox43.Text = Messages.倍率７６_大壁
                        ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直) > 0 Then    '垂直用
                            WallSpecChangeTextBox43.Text = Messages.倍率７８_大壁
                        ElseIf InStr(WallSpecInput20.Text, Messages.壁大分類３_垂直たすき) > 0 Then    '垂直たすき用
                            WallSpecChangeTextBox43.Text = Messages.倍率８１
                        End If
                    End If
                End If
            End If

        Else
            Button筋かい耐力計算.Text = Messages.文字_必壁開口
            ' Val on the text returns 0 for non-numeric input, but the guard above has already
            ' rejected zero in the required fields.
            Kaikuti = Val(WallSpecInput21.Text)
            Jyusann = Val(WallSpecInput23.Text)
            KabeBairitu = Val(WallSpecInput22.Text)

            '耐力倍率の計算
            If InStr(WallSpecInput20.Text, Messages.下地名１_左斜め３寸_３９ｍｍ_脇３０ｍｍ以上) > 0 Then
                ' The specific diagonal-brace keywords are tested before the generic wood keyword,
                ' so the width deduction for the matching brace applies. Fix truncates to one
                ' decimal, and the added 0.01 absorbs float error. For example, a width of 3.0 and
                ' a multiplier of 2.0 give (0.6 × 2 × 10 + 0.01) = 12.01, which Fix turns into 12,
                ' and 12 / 10 = 1.2.
                joril = Fix((Val(Kaikuti) - 2.4) * Val(KabeBairitu) * 10 + 0.01) / 10           '(開口幅-2.4m)
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名２_左斜め４寸_４５ｍｍ_脇３０ｍｍ以上) > 0 Then
                joril = Fix((Val(Kaikuti) - 2.8) * Val(KabeBairitu) * 10 + 0.01) / 10           '(開口幅-2.8m)
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名３_左斜め５寸_９０ｍｍ_脇３０ｍｍ以上) > 0 Then
                joril = Fix((Val(Kaikuti) - 3.5) * Val(KabeBairitu) * 10 + 0.01) / 10           '(開口幅-3.5m)
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名４_左斜め６寸_１０５ｍｍ_脇３０ｍｍ以上) > 0 Then
                joril = Fix((Val(Kaikuti) - 3.9) * Val(KabeBairitu) * 10 + 0.01) / 10           '(開口幅-3.9m)
            ElseIf InStr(WallSpecInput20.Text, Messages.壁名３_木) > 0 Then       '木質の場合
                ' Wood walls without a listed brace keyword use the full width with no deduction.
                joril = Fix(Val(Kaikuti) * Val(KabeBairitu) * 10 + 0.01) / 10
            Else
                joril = 0
            End If

            If InStr(WallSpecInput20.Text, Messages.下地名１_左斜め３寸_３９ｍｍ_脇３０ｍｍ以上) > 0 Then
                ' Same keyword order as above but truncated to a whole number. For example, 1000
                ' with a multiplier of 2 gives (520 × 2 + 0.01), which Fix turns into 1040.
                KabeKijyun = Fix((Val(Jyusann) - 480) * Val(KabeBairitu) + 0.01)           '筋かいが１つのときの１スパンの最大壁量
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名２_左斜め４寸_４５ｍｍ_脇３０ｍｍ以上) > 0 Then
                KabeKijyun = Fix((Val(Jyusann) - 560) * Val(KabeBairitu) + 0.01)
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名３_左斜め５寸_９０ｍｍ_脇３０ｍｍ以上) > 0 Then
                KabeKijyun = Fix((Val(Jyusann) - 680) * Val(KabeBairitu) + 0.01)
            ElseIf InStr(WallSpecInput20.Text, Messages.下地名４_左斜め６寸_１０５ｍｍ_脇３０ｍｍ以上) > 0 Then
                KabeKijyun = Fix((Val(Jyusann) - 750) * Val(KabeBairitu) + 0.01)
            Else
                If InStr(WallSpecInput20.Text, Messages.壁名３_木) > 0 Then       '木質の場合
                    KabeKijyun = Fix(Val(Jyusann) * Val(KabeBairitu) + 0.01)
                Else
                    KabeKijyun = 0
                End If
            End If
            ' A width at or below the deduction gives zero or a negative value, so the box is
            ' cleared instead of showing it.
            If joril > 0 Then
                WallSpecChangeTextBox41.Text = Format(joril, "0.0")
            Else
                WallSpecChangeTextBox41.Text = ""
            End If

            ' In mode 1 the value from WallSpecInput23 can be 0, which makes this zero or
            ' negative, so the box is left blank.
            If KabeKijyun > 0 Then
                WallSpecChangeTextBox43.Text = KabeKijyun
            Else
                WallSpecChangeTextBox43.Text = ""
            End If
        End If

    End Sub

End Class
End Namespace
