' Paints the selected control in each option group light cyan (R 192, G 255, B 255) and returns
' the other controls in that group to the system Control color. Each radio-group handler finds the
' selected button by using CallByName to read, on the sender, the property whose name
' Messages.ilo() returns, and matches that value against fixed numbers for its group. The check
' boxes for grid display, date printing and auto-save enable or disable their dependent controls
' and restore or clear their coloring, so they act on the same controls as the group handlers. One
' KeyPress filter serves all the numeric text boxes and rejects characters outside a range given
' by Messages.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only closes the form; this handler does not read or store any option control's value.
    ''' </summary>
    Private Sub HandleCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonキャンセル.Click

        'フォームを閉じる
        Me.Close()

    End Sub

    ''' <summary>
    ''' Colors the check box on every toggle. ToggleGridOptions also writes this BackColor, so both
    ''' places must use the same light cyan and Control colors.
    ''' </summary>
    Private Sub ApplyVisibilityBoostColor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check視認性向上.CheckedChanged

        '視認性向上の場合
        If Check視認性向上.Checked = True Then

            '明るい水色
            Check視認性向上.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            '視認性向上ではない場合
        Else

            'デフォルト色
            Check視認性向上.BackColor = Color.FromKnownColor(KnownColor.Control)

        End If

    End Sub

    ''' <summary>
    ''' Resets all four grid-shade buttons first, then colors one based on the sender's value, so at
    ''' most one stays highlighted. The highlight follows the sender whether it became checked or
    ''' unchecked. When the selection moves, both buttons raise CheckedChanged, and the last event
    ''' decides the color. Example: a value of 3 from the sender paints Radioグリッドやや濃 and leaves the
    ''' other three at Control. A value outside 1 to 4 leaves all four at Control.
    ''' </summary>
    Private Sub UpdateGridRadioColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radioグリッド濃.CheckedChanged, Radioグリッドやや濃.CheckedChanged, Radioグリッドやや淡.CheckedChanged, Radioグリッド淡.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        Radioグリッド淡.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radioグリッドやや淡.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radioグリッドやや濃.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radioグリッド濃.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            'グリッド淡の場合
            Case 1
                '明るい水色
                Radioグリッド淡.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

                'グリッドやや淡の場合
            Case 2
                '明るい水色
                Radioグリッドやや淡.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

                'グリッドやや濃の場合
            Case 3
                '明るい水色
                Radioグリッドやや濃.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

                'グリッド濃の場合
            Case 4
                '明るい水色
                Radioグリッド濃.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Same reset-then-highlight pattern for the five scale buttons, but their values start at 0,
    ''' not 1: value 0 colors ScaleRadio0 and value 4 colors ScaleRadio4. Any other value matches no
    ''' Case, and every button stays at Control. A sixth button would need its own Handles entry,
    ''' reset line and Case; otherwise it would never be cleared or colored.
    ''' </summary>
    Private Sub UpdateScaleRadioColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleRadio4.CheckedChanged, ScaleRadio3.CheckedChanged, ScaleRadio2.CheckedChanged, ScaleRadio1.CheckedChanged, ScaleRadio0.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        ScaleRadio0.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScaleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScaleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScaleRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScaleRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            ' Each Case is compared with the CallByName result, so a button's branch runs only if
            ' that button's property returns the matching number.
            Case 0
                '明るい水色
                ScaleRadio0.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 1
                '明るい水色
                ScaleRadio1.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                ScaleRadio2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                ScaleRadio3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                ScaleRadio4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Five screen-standard buttons mapped by values 1 to 5, each value selecting the button with
    ''' the same digit in its name. The resets run first so an earlier highlight never lingers.
    ''' </summary>
    Private Sub UpdateScreenStandardColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenStandardRadio5.CheckedChanged, ScreenStandardRadio4.CheckedChanged, ScreenStandardRadio3.CheckedChanged, ScreenStandardRadio2.CheckedChanged, ScreenStandardRadio1.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        ScreenStandardRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScreenStandardRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScreenStandardRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScreenStandardRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ScreenStandardRadio5.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                ScreenStandardRadio1.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                ScreenStandardRadio2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                ScreenStandardRadio3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                ScreenStandardRadio4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 5
                '明るい水色
                ScreenStandardRadio5.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Magnification values start at 2, matching ZoomRadio2 through ZoomRadio6. A value of 1 or 7
    ''' matches no Case and leaves the whole group at Control.
    ''' </summary>
    Private Sub UpdateMagnificationColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomRadio6.CheckedChanged, ZoomRadio5.CheckedChanged, ZoomRadio4.CheckedChanged, ZoomRadio3.CheckedChanged, ZoomRadio2.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        ZoomRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
        ZoomRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
        ZoomRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ZoomRadio5.BackColor = Color.FromKnownColor(KnownColor.Control)
        ZoomRadio6.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 2
                '明るい水色
                ZoomRadio2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                ZoomRadio3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                ZoomRadio4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 5
                '明るい水色
                ZoomRadio5.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 6
                '明るい水色
                ZoomRadio6.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Seven horizontal grid-line buttons, with values 1 to 7 mapped to the button of the same
    ''' number. All seven are reset first, so switching from 7 to 2 clears GridLineXRadio7 before
    ''' GridLineXRadio2 is painted.
    ''' </summary>
    Private Sub UpdateGridXColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridLineXRadio7.CheckedChanged, GridLineXRadio6.CheckedChanged, GridLineXRadio5.CheckedChanged, GridLineXRadio4.CheckedChanged, GridLineXRadio3.CheckedChanged, GridLineXRadio2.CheckedChanged, GridLineXRadio1.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        GridLineXRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio5.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio6.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineXRadio7.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                GridLineXRadio1.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                GridLineXRadio2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                GridLineXRadio3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                GridLineXRadio4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 5
                '明るい水色
                GridLineXRadio5.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 6
                '明るい水色
                GridLineXRadio6.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 7
                '明るい水色
                GridLineXRadio7.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Mirrors UpdateGridXColors for the vertical grid-line buttons. The two groups are colored
    ''' separately, so a selection in one never clears the other.
    ''' </summary>
    Private Sub UpdateGridYColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridLineYRadio7.CheckedChanged, GridLineYRadio6.CheckedChanged, GridLineYRadio5.CheckedChanged, GridLineYRadio4.CheckedChanged, GridLineYRadio3.CheckedChanged, GridLineYRadio2.CheckedChanged, GridLineYRadio1.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        GridLineYRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio4.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio5.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio6.BackColor = Color.FromKnownColor(KnownColor.Control)
        GridLineYRadio7.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                GridLineYRadio1.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                GridLineYRadio2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                GridLineYRadio3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                GridLineYRadio4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 5
                '明るい水色
                GridLineYRadio5.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 6
                '明るい水色
                GridLineYRadio6.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 7
                '明るい水色
                GridLineYRadio7.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' The Case values do not follow the order of the Handles list: 1 paints Radio原点左下, 2
    ''' Radio原点左上, 3 Radio原点右上 and 4 Radio原点右下. Keep each button's property value in step with these
    ''' branches, not with the event list.
    ''' </summary>
    Private Sub UpdateOriginColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio原点右下.CheckedChanged, Radio原点左下.CheckedChanged, Radio原点右上.CheckedChanged, Radio原点左上.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        Radio原点左下.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点左上.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点右上.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio原点右下.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                Radio原点左下.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                Radio原点左上.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                Radio原点右上.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                Radio原点右下.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Enables or disables the four shade buttons and Check視認性向上 together, so they can be used only
    ''' while Checkグリッド表示 is checked.
    ''' </summary>
    Private Sub ToggleGridOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Checkグリッド表示.CheckedChanged


        'ラジオボタンの活性化非活性化
        If Checkグリッド表示.Checked = True Then
            Radioグリッド淡.Enabled = True
            Radioグリッドやや淡.Enabled = True
            Radioグリッドやや濃.Enabled = True
            Radioグリッド濃.Enabled = True
            Check視認性向上.Enabled = True

            ' The group handlers run only on CheckedChanged, and re-enabling does not change any
            ' Checked value. The highlight removed when the grid was switched off is therefore
            ' restored here from the current Checked states.
            If Radioグリッド淡.Checked = True Then
                Radioグリッド淡.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If
            If Radioグリッドやや淡.Checked = True Then
                Radioグリッドやや淡.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If
            If Radioグリッドやや濃.Checked = True Then
                Radioグリッドやや濃.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If
            If Radioグリッド濃.Checked = True Then
                Radioグリッド濃.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If

            ' Check視認性向上 keeps its Checked value while disabled, so its color is restored here in
            ' the same way rather than through ApplyVisibilityBoostColor.
            If Check視認性向上.Checked = True Then
                Check視認性向上.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If


        Else
            ' Disabling does not uncheck anything; the selections are kept and get highlighted
            ' again when Checkグリッド表示 is checked.
            Radioグリッド淡.Enabled = False
            Radioグリッドやや淡.Enabled = False
            Radioグリッドやや濃.Enabled = False
            Radioグリッド濃.Enabled = False
            Check視認性向上.Enabled = False

            'デフォルト色にセット
            Radioグリッド淡.BackColor = Color.FromKnownColor(KnownColor.Control)
            ' All five controls go back to Control color so that a disabled option never looks
            ' selected.
            Radioグリッドやや淡.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radioグリッドやや濃.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radioグリッド濃.BackColor = Color.FromKnownColor(KnownColor.Control)
            Check視認性向上.BackColor = Color.FromKnownColor(KnownColor.Control)

        End If
    End Sub

    ''' <summary>
    ''' Date-print pair: after both buttons are reset, value 1 colors Radio日時印刷 and value 2 colors
    ''' Radio日付印刷.
    ''' </summary>
    Private Sub UpdatePrintFormatColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio日付印刷.CheckedChanged, Radio日時印刷.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        Radio日時印刷.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio日付印刷.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                Radio日時印刷.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)


            Case 2
                '明るい水色
                Radio日付印刷.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Works like ToggleGridOptions for the two print-format buttons. While Check日時印刷 is checked,
    ''' both are enabled and the checked one is repainted. When it is unchecked, both are disabled
    ''' and their color cleared, but their Checked states are kept.
    ''' </summary>
    Private Sub TogglePrintOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check日時印刷.CheckedChanged


        'ラジオボタンの活性化非活性化
        If Check日時印刷.Checked = True Then
            Radio日時印刷.Enabled = True
            Radio日付印刷.Enabled = True

            If Radio日時印刷.Checked = True Then
                Radio日時印刷.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If
            If Radio日付印刷.Checked = True Then
                Radio日付印刷.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
            End If

        Else
            Radio日時印刷.Enabled = False
            Radio日付印刷.Enabled = False

            'デフォルト色にセット
            Radio日時印刷.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio日付印刷.BackColor = Color.FromKnownColor(KnownColor.Control)

        End If
    End Sub

    ''' <summary>
    ''' Character-size buttons use values 3 to 6, one per button with the same digit. The order of
    ''' the Handles list does not matter, because every button is reset before the branch.
    ''' </summary>
    Private Sub UpdateCharSizeColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio文字6.CheckedChanged, Radio文字4.CheckedChanged, Radio文字5.CheckedChanged, Radio文字3.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        Radio文字3.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio文字4.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio文字5.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio文字6.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 3
                '明るい水色
                Radio文字3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 4
                '明るい水色
                Radio文字4.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 5
                '明るい水色
                Radio文字5.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 6
                '明るい水色
                Radio文字6.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Font pair: value 1 paints RadioＭＳゴシック and value 2 paints MsMinchoRadio.
    ''' </summary>
    Private Sub UpdateFontColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsMinchoRadio.CheckedChanged, RadioＭＳゴシック.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        RadioＭＳゴシック.BackColor = Color.FromKnownColor(KnownColor.Control)
        MsMinchoRadio.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                RadioＭＳゴシック.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                MsMinchoRadio.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Checking the box enables the two labels and the time box and fills the box from
    ''' SharedState.JidoHozonTime. The box therefore shows whatever that shared field holds at the
    ''' moment of checking, not what was last typed.
    ''' </summary>
    Private Sub ToggleAutoSaveTime(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check自動保存.CheckedChanged

        '自動保存する場合
        If Check自動保存.Checked = True Then

            '時間ラベルを有効にする
            Label16.Enabled = True

            Label17.Enabled = True

            '時間入力欄の表示と有効化
            Text自動保存時間.Text = CStr(SharedState.JidoHozonTime)

            ' The box is filled before it is enabled. RestrictKeyInput acts only on typed keys, so
            ' text set here by code is not filtered.
            Text自動保存時間.Enabled = True

        Else

            '時間ラベルを無効にする
            Label16.Enabled = False

            Label17.Enabled = False

            '時間入力欄の非表示と無効化
            Text自動保存時間.Text = ""

            ' Unchecking empties the box, so a typed time is thrown away, and checking again
            ' reloads SharedState.JidoHozonTime.
            Text自動保存時間.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' RadioＮ値計算１ and RadioＮ値計算２ are mapped by values 1 and 2, using the same reset-then-highlight
    ''' pattern as the other radio groups.
    ''' </summary>
    Private Sub UpdateNValueColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioＮ値計算２.CheckedChanged, RadioＮ値計算１.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        RadioＮ値計算１.BackColor = Color.FromKnownColor(KnownColor.Control)
        RadioＮ値計算２.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                RadioＮ値計算１.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                RadioＮ値計算２.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Unlike the radio handlers, this ignores the sender and recomputes all six check boxes from
    ''' their own Checked states. Any single toggle therefore repaints the whole set, and the result
    ''' never depends on event order. A checked box gets light cyan and the text from
    ''' Messages.isr(); an unchecked one gets Control color and an empty caption.
    ''' </summary>
    Private Sub UpdateSpecCheckTexts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check仕様１有56超.CheckedChanged, Check仕様１有56.CheckedChanged, Check仕様１有47.CheckedChanged, Check仕様１有37.CheckedChanged, Check仕様１有28.CheckedChanged, Check仕様１有18.CheckedChanged

        '有18にチェック
        If Check仕様１有18.Checked = True Then

            '明るい水色
            Check仕様１有18.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有18.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有18.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有18.Text = ""

        End If

        '有28にチェック
        If Check仕様１有28.Checked = True Then

            '明るい水色
            Check仕様１有28.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有28.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有28.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有28.Text = ""

        End If

        '有37にチェック
        If Check仕様１有37.Checked = True Then

            '明るい水色
            Check仕様１有37.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有37.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有37.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有37.Text = ""

        End If

        '有47にチェック
        If Check仕様１有47.Checked = True Then

            '明るい水色
            Check仕様１有47.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有47.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有47.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有47.Text = ""

        End If

        '有56にチェック
        If Check仕様１有56.Checked = True Then

            '明るい水色
            Check仕様１有56.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有56.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有56.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有56.Text = ""

        End If

        '有56超にチェック
        If Check仕様１有56超.Checked = True Then

            '明るい水色
            Check仕様１有56超.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            'テキスト
            Check仕様１有56超.Text = Messages.isr()

        Else

            '淡いグレー色にする
            Check仕様１有56超.BackColor = Color.FromKnownColor(KnownColor.Control)

            'テキスト空にする
            Check仕様１有56超.Text = ""

        End If


    End Sub

    ''' <summary>
    ''' Two DXF buttons, mapped by values 1 and 2 in the order they are reset just above.
    ''' </summary>
    Private Sub UpdateDxfFormatColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDXFＤＲＡＣＡＤ.CheckedChanged, RadioDXFＣＡＤ一般.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        RadioDXFＣＡＤ一般.BackColor = Color.FromKnownColor(KnownColor.Control)
        RadioDXFＤＲＡＣＡＤ.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                RadioDXFＣＡＤ一般.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                RadioDXFＤＲＡＣＡＤ.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    ''' <summary>
    ''' Three-button group with values 1 to 3; each value paints the button whose name ends in the
    ''' matching full-width digit.
    ''' </summary>
    Private Sub UpdateHaspCheckColors(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioＨＡＳＰ確認３.CheckedChanged, RadioＨＡＳＰ確認２.CheckedChanged, RadioＨＡＳＰ確認１.CheckedChanged
        '各ボタンひとまとめの国際的標準色にセット

        'デフォルト色にセット
        RadioＨＡＳＰ確認１.BackColor = Color.FromKnownColor(KnownColor.Control)
        RadioＨＡＳＰ確認２.BackColor = Color.FromKnownColor(KnownColor.Control)
        RadioＨＡＳＰ確認３.BackColor = Color.FromKnownColor(KnownColor.Control)

        'ボタンの値の分岐
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)

            Case 1
                '明るい水色
                RadioＨＡＳＰ確認１.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 2
                '明るい水色
                RadioＨＡＳＰ確認２.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

            Case 3
                '明るい水色
                RadioＨＡＳＰ確認３.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)

        End Select

    End Sub

    '許可されていない文字の入力禁止
    Private Sub RestrictKeyInput(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text作図誤差.KeyPress, Text吸着距離.KeyPress, Textグリッド寸法.KeyPress,
                                                                                              Text表示座標.KeyPress, Text自動保存時間.KeyPress,
                                                                                              RigidLow2YTextBox.KeyPress, RigidLow2XTextBox.KeyPress,
                                                                                              RigidLow3YTextBox.KeyPress, RigidLow3XTextBox.KeyPress,
                                                                                              RigidBase2YTextBox.KeyPress, RigidBase2XTextBox.KeyPress,
                                                                                              RigidBase3YTextBox.KeyPress, RigidBase3XTextBox.KeyPress,
                                                                                              Text斜め壁誤差.KeyPress

        ' A key is cancelled only when both tests hold: its character lies outside the inclusive
        ' range from Messages.П() to Messages.hrp(), and it equals neither Messages.ilm() nor
        ' Messages.iln(). Setting Handled stops the character from reaching any of the listed text
        ' boxes. Keys inside the range, or equal to one of the two extra characters, pass through.
        ' Pasted text, or text set from code, raises no KeyPress and is not checked here.
        If (e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp()) _
            AndAlso (e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln()) _
            Then

            '入力をキャンセルする
            e.Handled = True

        End If

    End Sub

End Class
End Namespace
