' Event handlers on the maincad form keep three parallel sets of roof inputs, with control
' suffixes 1, 2 and 3, in step with the radio buttons the user picks. The roof-finish radios copy
' three consecutive entries of SharedState.ChitairyokuKankyo into the weight boxes. The slope
' radios switch between a fixed coefficient text and a manual slope entry. The eaves radios fill
' short and long side lengths from the SharedState.MaxWidth arrays, with the array slot picked by
' SharedState.Kaidate, and the calculate buttons turn those lengths plus an eave projection into a
' rounded coefficient. Each radio handler that runs to its end blanks downstream result boxes and,
' when Check未計算 is ticked, tints the related group boxes; some handlers return at once while
' _isCalculating2 is True.
Option Strict Off
Option Explicit On

Imports System.Math
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "宣言領域"
#End Region

    '荷重条件表示
    Private Sub UpdateRoofFinishWeight1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
 Radio屋根仕上10.CheckedChanged, Radio屋根仕上14.CheckedChanged, Radio屋根仕上13.CheckedChanged, Radio屋根仕上12.CheckedChanged, Radio屋根仕上11.CheckedChanged
        ' While _isCalculating2 is True this handler returns before touching any control, so the
        ' boxes keep whatever values are already in them.
        If _isCalculating2 Then
            Exit Sub
        End If
        ' The free-text box Text屋根仕上10 is hidden and emptied up front, and only the Radio屋根仕上10
        ' branch shows it again, so it is never left visible beside a preset choice.
        Text屋根仕上10.Text = ""
        Text屋根仕上10.Visible = False
        If Radio屋根仕上11.Checked Then
            ' Each preset radio maps to three consecutive indices starting at 10 + 3 × (n − 1),
            ' where n is the radio's last digit. For example, Radio屋根仕上13 gives n = 3, so indices
            ' 16, 17 and 18 fill the three weight boxes, each formatted with the pattern from
            ' Messages.ieo().
            Text屋根仕上重量11.Text = Format(SharedState.ChitairyokuKankyo(10), Messages.ieo())
            Text屋根仕上重量12.Text = Format(SharedState.ChitairyokuKankyo(11), Messages.ieo())
            Text屋根仕上重量13.Text = Format(SharedState.ChitairyokuKankyo(12), Messages.ieo())
        ElseIf Radio屋根仕上12.Checked Then
            Text屋根仕上重量11.Text = Format(SharedState.ChitairyokuKankyo(13), Messages.ieo())
            Text屋根仕上重量12.Text = Format(SharedState.ChitairyokuKankyo(14), Messages.ieo())
            Text屋根仕上重量13.Text = Format(SharedState.ChitairyokuKankyo(15), Messages.ieo())
        ElseIf Radio屋根仕上13.Checked Then
            Text屋根仕上重量11.Text = Format(SharedState.ChitairyokuKankyo(16), Messages.ieo())
            Text屋根仕上重量12.Text = Format(SharedState.ChitairyokuKankyo(17), Messages.ieo())
            Text屋根仕上重量13.Text = Format(SharedState.ChitairyokuKankyo(18), Messages.ieo())
        ElseIf Radio屋根仕上14.Checked Then
            Text屋根仕上重量11.Text = Format(SharedState.ChitairyokuKankyo(19), Messages.ieo())
            Text屋根仕上重量12.Text = Format(SharedState.ChitairyokuKankyo(20), Messages.ieo())
            Text屋根仕上重量13.Text = Format(SharedState.ChitairyokuKankyo(21), Messages.ieo())
        ElseIf Radio屋根仕上10.Checked Then
            ' If none of the five radios is checked, no branch runs and the weight boxes keep
            ' their old text, but the clearing steps after End If still run.
            Text屋根仕上重量11.Text = ""
            Text屋根仕上重量12.Text = ""
            Text屋根仕上重量13.Text = ""
            Text屋根仕上10.Visible = True
        End If
        ' These result boxes are blanked on every change of finish, so they stay empty until
        ' something fills them again from the new inputs.
        Text屋根地震時重量1.Text = "" : Text屋根地震時単位重量1.Text = ""
        ' The tint (RGB 230, 255, 230) is applied only when Check未計算 is ticked; nothing here
        ' resets the colour when it is not.
        If Check未計算.Checked = True Then : Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230) : GroupBox64.BackColor = Color.FromArgb(230, 255, 230) : End If
    End Sub

    '荷重条件表示
    Private Sub UpdateRoofFinishWeight2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
 Radio屋根仕上20.CheckedChanged, Radio屋根仕上24.CheckedChanged, Radio屋根仕上23.CheckedChanged, Radio屋根仕上22.CheckedChanged, Radio屋根仕上21.CheckedChanged
        ' Set 2 uses the same index mapping as set 1 (10–12, 13–15, 16–18, 19–21) but has no
        ' _isCalculating2 check, so it always runs when one of its radios changes.
        Text屋根仕上20.Text = ""
        Text屋根仕上20.Visible = False
        If Radio屋根仕上21.Checked Then
            Text屋根仕上重量21.Text = Format(SharedState.ChitairyokuKankyo(10), Messages.ieo())
            Text屋根仕上重量22.Text = Format(SharedState.ChitairyokuKankyo(11), Messages.ieo())
            Text屋根仕上重量23.Text = Format(SharedState.ChitairyokuKankyo(12), Messages.ieo())
        ElseIf Radio屋根仕上22.Checked Then
            Text屋根仕上重量21.Text = Format(SharedState.ChitairyokuKankyo(13), Messages.ieo())
            Text屋根仕上重量22.Text = Format(SharedState.ChitairyokuKankyo(14), Messages.ieo())
            Text屋根仕上重量23.Text = Format(SharedState.ChitairyokuKankyo(15), Messages.ieo())
        ElseIf Radio屋根仕上23.Checked Then
            Text屋根仕上重量21.Text = Format(SharedState.ChitairyokuKankyo(16), Messages.ieo())
            Text屋根仕上重量22.Text = Format(SharedState.ChitairyokuKankyo(17), Messages.ieo())
            Text屋根仕上重量23.Text = Format(SharedState.ChitairyokuKankyo(18), Messages.ieo())
        ElseIf Radio屋根仕上24.Checked Then
            Text屋根仕上重量21.Text = Format(SharedState.ChitairyokuKankyo(19), Messages.ieo())
            Text屋根仕上重量22.Text = Format(SharedState.ChitairyokuKankyo(20), Messages.ieo())
            Text屋根仕上重量23.Text = Format(SharedState.ChitairyokuKankyo(21), Messages.ieo())
        ElseIf Radio屋根仕上20.Checked Then
            Text屋根仕上重量21.Text = ""
            Text屋根仕上重量22.Text = ""
            Text屋根仕上重量23.Text = ""
            Text屋根仕上20.Visible = True
        End If
        ' Unlike set 1, set 2 also blanks Label屋根重量2 and Text屋根重量2 along with the seismic boxes.
        Label屋根重量2.Text = ""
        Text屋根重量2.Text = "" : Text屋根地震時重量2.Text = "" : Text屋根地震時単位重量2.Text = ""
        If Check未計算.Checked = True Then : Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230) : End If

    End Sub

    '荷重条件表示
    Private Sub UpdateRoofFinishWeight3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
 Radio屋根仕上30.CheckedChanged, Radio屋根仕上34.CheckedChanged, Radio屋根仕上33.CheckedChanged, Radio屋根仕上32.CheckedChanged, Radio屋根仕上31.CheckedChanged
        ' Set 3 repeats the same four index triples, but it has no free-text box to show or hide
        ' for Radio屋根仕上30, which only blanks the three weights.
        If Radio屋根仕上31.Checked Then
            Text屋根仕上重量31.Text = Format(SharedState.ChitairyokuKankyo(10), Messages.ieo())
            Text屋根仕上重量32.Text = Format(SharedState.ChitairyokuKankyo(11), Messages.ieo())
            Text屋根仕上重量33.Text = Format(SharedState.ChitairyokuKankyo(12), Messages.ieo())
        ElseIf Radio屋根仕上32.Checked Then
            Text屋根仕上重量31.Text = Format(SharedState.ChitairyokuKankyo(13), Messages.ieo())
            Text屋根仕上重量32.Text = Format(SharedState.ChitairyokuKankyo(14), Messages.ieo())
            Text屋根仕上重量33.Text = Format(SharedState.ChitairyokuKankyo(15), Messages.ieo())
        ElseIf Radio屋根仕上33.Checked Then
            Text屋根仕上重量31.Text = Format(SharedState.ChitairyokuKankyo(16), Messages.ieo())
            Text屋根仕上重量32.Text = Format(SharedState.ChitairyokuKankyo(17), Messages.ieo())
            Text屋根仕上重量33.Text = Format(SharedState.ChitairyokuKankyo(18), Messages.ieo())
        ElseIf Radio屋根仕上34.Checked Then
            Text屋根仕上重量31.Text = Format(SharedState.ChitairyokuKankyo(19), Messages.ieo())
            Text屋根仕上重量32.Text = Format(SharedState.ChitairyokuKankyo(20), Messages.ieo())
            Text屋根仕上重量33.Text = Format(SharedState.ChitairyokuKankyo(21), Messages.ieo())
        ElseIf Radio屋根仕上30.Checked Then
            Text屋根仕上重量31.Text = ""
            Text屋根仕上重量32.Text = ""
            Text屋根仕上重量33.Text = ""
        End If
        ' Set 3 clears Text屋根採用重量3 rather than a Text屋根重量 box, followed by the two seismic result
        ' boxes.
        Text屋根採用重量3.Text = "" : Text屋根地震時重量3.Text = "" : Text屋根地震時単位重量3.Text = ""
        If Check未計算.Checked = True Then : Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230) : End If
    End Sub

    ''' <summary>
    ''' Toggles roof-slope input for set 1. The first radio writes the fixed text from
    ''' Messages.ioz() as the coefficient and hides the manual slope entry, its calculate button and
    ''' label. The second radio empties the coefficient and shows those controls.
    ''' </summary>
    Private Sub UpdateRoofSlope1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     Radio屋根勾配10.CheckedChanged, Radio屋根勾配11.CheckedChanged
        If Radio屋根勾配10.Checked Then
            Text屋根勾配係数1.Text = Messages.ioz()
            Text屋根勾配1.Text = ""
            ' Text屋根勾配1 is emptied before it is hidden, so switching back to manual entry always
            ' starts from a blank slope.
            Text屋根勾配1.Visible = False
            Button屋根勾配計算1.Visible = False
            Label屋根勾配1.Visible = False
        ElseIf Radio屋根勾配11.Checked Then
            Text屋根勾配係数1.Text = ""
            Text屋根勾配1.Visible = True
            Button屋根勾配計算1.Visible = True
            Label屋根勾配1.Visible = True
        End If

        ' Set 1 blanks only the two seismic boxes here, whereas the set 2 and set 3 slope handlers
        ' also blank their Text屋根重量 box.
        Text屋根地震時重量1.Text = "" : Text屋根地震時単位重量1.Text = ""

        If Check未計算.Checked = True Then
            Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230)
            GroupBox64.BackColor = Color.FromArgb(230, 255, 230)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as UpdateRoofSlope1 for set 2; only Group屋根重量2 is tinted, since there is no
    ''' second group box for this set.
    ''' </summary>
    Private Sub UpdateRoofSlope2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     Radio屋根勾配20.CheckedChanged, Radio屋根勾配21.CheckedChanged
        If Radio屋根勾配20.Checked Then
            Text屋根勾配係数2.Text = Messages.ioz()

            Text屋根勾配2.Text = ""
            Text屋根勾配2.Visible = False
            Button屋根勾配計算2.Visible = False
            Label屋根勾配2.Visible = False
        ElseIf Radio屋根勾配21.Checked Then
            Text屋根勾配係数2.Text = ""

            Text屋根勾配2.Visible = True
            Button屋根勾配計算2.Visible = True
            Label屋根勾配2.Visible = True
        End If

        Text屋根重量2.Text = "" : Text屋根地震時重量2.Text = "" : Text屋根地震時単位重量2.Text = ""

        If Check未計算.Checked = True Then
            Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle for set 3, blanking Text屋根重量3 and the two seismic boxes and tinting Group屋根重量3.
    ''' </summary>
    Private Sub UpdateRoofSlope3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     Radio屋根勾配30.CheckedChanged, Radio屋根勾配31.CheckedChanged
        If Radio屋根勾配30.Checked Then
            Text屋根勾配係数3.Text = Messages.ioz()

            Text屋根勾配3.Text = ""
            Text屋根勾配3.Visible = False
            Button屋根勾配計算3.Visible = False
            Label屋根勾配3.Visible = False
        ElseIf Radio屋根勾配31.Checked Then
            Text屋根勾配係数3.Text = ""

            Text屋根勾配3.Visible = True
            Button屋根勾配計算3.Visible = True
            Label屋根勾配3.Visible = True
        End If

        Text屋根重量3.Text = "" : Text屋根地震時重量3.Text = "" : Text屋根地震時単位重量3.Text = ""

        If Check未計算.Checked = True Then
            Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
        End If
    End Sub

    ''' <summary>
    ''' Computes the set 1 eaves coefficient as the ratio of the area enlarged by the eaves on both
    ''' sides to the plain area, rounded to two decimals.
    ''' </summary>
    Private Sub CalcEavesCoefficient1(ByVal ea As System.Object, ByVal eb As System.EventArgs) Handles Button詳細建物辺長計算1.Click

        '局所変数の定義
        Dim l, LL, lll, e As Single
        l = 0 : LL = 0 : lll = 0 : e = 0
        ' Val returns 0 for blank or non-numeric text, so this check also stops on an empty box.
        ' It keeps the short and long sides out of the divisor at zero.
        If Val(Text詳細建物短辺長1.Text) = 0 Or Val(Text詳細建物長辺長1.Text) = 0 Then
            MessageBox.Show(Messages.ºж(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Val(Text軒の出1.Text) = 0 Then
            MessageBox.Show(Messages.ºз(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The lengths are read again with Val after validation, so any text that Val parses to a
        ' nonzero number, including a negative one, is accepted.
        lll = Val(Text詳細建物短辺長1.Text)
        LL = Val(Text詳細建物長辺長1.Text)
        ' The eave projection is doubled because it is added to both ends of each side.
        l = Val(Text軒の出1.Text) * 2

        ' Worked example: short side 6, long side 10, projection 0.5 gives l = 1, so 7 × 11 × 100
        ' / 60 = 128.33; adding 0.9 gives 129.23, Fix gives 129, and dividing by 100 gives e =
        ' 1.29. The +0.9 before Fix raises a value to the next hundredth only when its fractional
        ' part is at least 0.1; for instance, 128.05 stays 128. All arithmetic is in Single.
        e = Fix(((lll + l) * (LL + l) * 100 / (lll * LL)) + 0.9) / 100
        Text軒の出係数1.Text = Format(e, Messages.ieo())
    End Sub

    ''' <summary>
    ''' Identical calculation for set 2, reading the set 2 short side, long side and projection
    ''' boxes and writing Text軒の出係数2.
    ''' </summary>
    Private Sub CalcEavesCoefficient2(ByVal ea As System.Object, ByVal eb As System.EventArgs) Handles Button詳細建物辺長計算2.Click

        '局所変数の定義
        Dim l, LL, lll, e As Single
        l = 0 : LL = 0 : lll = 0 : e = 0
        If Val(Text詳細建物短辺長2.Text) = 0 Or Val(Text詳細建物長辺長2.Text) = 0 Then
            MessageBox.Show(Messages.ºж(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Val(Text軒の出2.Text) = 0 Then
            MessageBox.Show(Messages.ºз(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        lll = Val(Text詳細建物短辺長2.Text)
        LL = Val(Text詳細建物長辺長2.Text)
        l = Val(Text軒の出2.Text) * 2

        e = Fix(((lll + l) * (LL + l) * 100 / (lll * LL)) + 0.9) / 100
        Text軒の出係数2.Text = Format(e, Messages.ieo())
    End Sub

    ''' <summary>
    ''' Identical calculation for set 3, writing Text軒の出係数3.
    ''' </summary>
    Private Sub CalcEavesCoefficient3(ByVal ea As System.Object, ByVal eb As System.EventArgs) Handles Button詳細建物辺長計算3.Click

        '局所変数の定義
        Dim l, LL, lll, e As Single
        l = 0 : LL = 0 : lll = 0 : e = 0
        If Val(Text詳細建物短辺長3.Text) = 0 Or Val(Text詳細建物長辺長3.Text) = 0 Then
            MessageBox.Show(Messages.ºж(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Val(Text軒の出3.Text) = 0 Then
            MessageBox.Show(Messages.ºз(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        lll = Val(Text詳細建物短辺長3.Text)
        LL = Val(Text詳細建物長辺長3.Text)
        l = Val(Text軒の出3.Text) * 2

        e = Fix(((lll + l) * (LL + l) * 100 / (lll * LL)) + 0.9) / 100
        Text軒の出係数3.Text = Format(e, Messages.ieo())
    End Sub

    ''' <summary>
    ''' Handles the set 1 eaves radios. The first radio hides the side-length group and writes
    ''' Messages.ioz() as the coefficient. The other radio shows the group and pre-fills the short
    ''' and long sides from the building's extents, or warns when no X extent exists.
    ''' </summary>
    Private Sub UpdateBuildingSides1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     Radio軒の出10.CheckedChanged, Radio軒の出11.CheckedChanged
        Dim f, g, h, I As Single
        Dim la, lb As Single
        f = 0 : g = 0 : h = 0 : I = 0
        la = 0 : lb = 0
        ' The guard comes after the local variables are zeroed but before SharedState is read, so
        ' nothing on the form changes while _isCalculating2 is True.
        If _isCalculating2 Then
            Exit Sub
        End If
        ' Kaidate 0, 1 and 2 pick slot 1, 2 and 3 of the MaxWidth arrays. Any other value leaves
        ' la and lb at 0, which takes the warning path below. Each length is the absolute span
        ' between the two extents divided by 1000; for example, 12000 − 0 gives 12.
        If SharedState.Kaidate = 0 Then
            la = Math.Abs(SharedState.MaxWidthX1(1) - SharedState.MaxWidthX2(1)) / 1000
            lb = Math.Abs(SharedState.MaxWidthY1(1) - SharedState.MaxWidthY2(1)) / 1000

        ElseIf SharedState.Kaidate = 1 Then
            la = Math.Abs(SharedState.MaxWidthX1(2) - SharedState.MaxWidthX2(2)) / 1000
            lb = Math.Abs(SharedState.MaxWidthY1(2) - SharedState.MaxWidthY2(2)) / 1000

        ElseIf SharedState.Kaidate = 2 Then
            la = Math.Abs(SharedState.MaxWidthX1(3) - SharedState.MaxWidthX2(3)) / 1000
            lb = Math.Abs(SharedState.MaxWidthY1(3) - SharedState.MaxWidthY2(3)) / 1000
        End If


        ' Choosing the first radio empties all three detail inputs as well as hiding them, so a
        ' later switch back starts from fresh pre-filled values.
        If Radio軒の出10.Checked = True Then
            Text軒の出係数1.Text = Messages.ioz()

            Group詳細建物辺長1.Visible = False

            Text詳細建物短辺長1.Text = ""
            Text詳細建物長辺長1.Text = ""
            Text軒の出1.Text = ""
            Text軒の出1.Visible = False

            Button詳細建物辺長計算1.Visible = False
            Label軒の出1.Visible = False
        Else

            Group詳細建物辺長1.Visible = True

            Text軒の出1.Visible = True
            Button詳細建物辺長計算1.Visible = True
            Label軒の出1.Visible = True


            ' la = 0 means no X span was found for the selected slot, and only la is tested: a
            ' zero lb with a nonzero la still pre-fills the boxes.
            If la = 0 Then
                ' _selectedColumn is a form field shared with UpdateBuildingSides2. Each time this
                ' branch runs it is incremented: if it reaches 1, the warning shows and the
                ' handler exits; otherwise it is reset to 0 and the coefficient box is cleared.
                ' Starting from 0, entries therefore alternate between warning and clearing.
                _selectedColumn = _selectedColumn + 1
                If _selectedColumn = 1 Then
                    ' The message chosen depends on Kaidate; every branch exits, so the result
                    ' boxes below are not blanked after a warning.
                    If SharedState.Kaidate = 0 Then
                        MessageBox.Show(Messages.ºг(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    ElseIf SharedState.Kaidate = 1 Then
                        MessageBox.Show(Messages.ºд(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    ElseIf SharedState.Kaidate = 2 Then
                        MessageBox.Show(Messages.ºе(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    Exit Sub
                Else
                    _selectedColumn = 0
                    Text軒の出係数1.Text = ""
                End If
            Else
                ' The smaller span always goes into the short-side box. For example, la = 15 and
                ' lb = 9 puts 9 in 短辺長 and 15 in 長辺長, each formatted with the pattern from
                ' Messages.ihk().
                If la <= lb Then
                    Text詳細建物短辺長1.Text = Format(la, Messages.ihk())
                    Text詳細建物長辺長1.Text = Format(lb, Messages.ihk())
                Else
                    Text詳細建物短辺長1.Text = Format(lb, Messages.ihk())
                    Text詳細建物長辺長1.Text = Format(la, Messages.ihk())
                End If
            End If
        End If

        ' These boxes are blanked only when the handler runs past the warning path.
        Text屋根地震時重量1.Text = ""

        Text屋根面積1.Text = ""

        If Check未計算.Checked = True Then : Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230) : GroupBox64.BackColor = Color.FromArgb(230, 255, 230) : End If
    End Sub

    ''' <summary>
    ''' Set 2 version of UpdateBuildingSides1. Here Kaidate 1 reads slot 1 and Kaidate 2 reads slot
    ''' 2, so Kaidate 0 leaves la at 0 and leads to the warning path.
    ''' </summary>
    Private Sub UpdateBuildingSides2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     Radio軒の出20.CheckedChanged, Radio軒の出21.CheckedChanged
        Dim f, g, h, I As Single
        Dim la, lb As Single
        f = 0 : g = 0 : h = 0 : I = 0
        la = 0 : lb = 0
        If _isCalculating2 Then
            Exit Sub
        End If
        If SharedState.Kaidate = 1 Then
            la = Math.Abs(SharedState.MaxWidthX1(1) - SharedState.MaxWidthX2(1)) / 1000
            lb = Math.Abs(SharedState.MaxWidthY1(1) - SharedState.MaxWidthY2(1)) / 1000

        ElseIf SharedState.Kaidate = 2 Then
            la = Math.Abs(SharedState.MaxWidthX1(2) - SharedState.MaxWidthX2(2)) / 1000
            lb = Math.Abs(SharedState.MaxWidthY1(2) - SharedState.MaxWidthY2(2)) / 1000
        End If


        If Radio軒の出20.Checked = True Then
            ' Set 2 writes the text from Messages.ºв() rather than Messages.ioz() when the first
            ' radio is chosen.
            Text軒の出係数2.Text = Messages.ºв()

            Group詳細建物辺長2.Visible = False

            Text詳細建物短辺長2.Text = ""
            Text詳細建物長辺長2.Text = ""
            Text軒の出2.Text = ""
            Text軒の出2.Visible = False

            Button詳細建物辺長計算2.Visible = False
            Label軒の出2.Visible = False
        Else
            Group詳細建物辺長2.Visible = True

            Text軒の出2.Visible = True
            Button詳細建物辺長計算2.Visible = True
            Label軒の出2.Visible = True

            ' This branch shares the alternating _selectedColumn counter with set 1. When it
            ' warns, it shows Messages.ºг() for Kaidate 1 and Messages.ºд() for any other value,
            ' then exits.
            If la = 0 Then
                _selectedColumn = _selectedColumn + 1
                If _selectedColumn = 1 Then
                    If SharedState.Kaidate = 1 Then
                        MessageBox.Show(Messages.ºг(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    Else
                        MessageBox.Show(Messages.ºд(), Messages.imf(), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                Else
                    _selectedColumn = 0
                    Text軒の出係数2.Text = ""
                End If
            Else
                ' Same ordering rule as set 1: the shorter of la and lb fills the short-side box.
                If la <= lb Then
                    Text詳細建物短辺長2.Text = Format(la, Messages.ihk())
                    Text詳細建物長辺長2.Text = Format(lb, Messages.ihk())
                Else
                    Text詳細建物短辺長2.Text = Format(lb, Messages.ihk())
                    Text詳細建物長辺長2.Text = Format(la, Messages.ihk())
                End If
            End If
        End If

        ' Set 2 blanks Text屋根重量2, Text屋根地震時重量2 and Text屋根面積2 before the optional tint.
        Text屋根重量2.Text = ""
        Text屋根地震時重量2.Text = ""


        Text屋根面積2.Text = ""

        If Check未計算.Checked = True Then : Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230) : End If
    End Sub
End Class
End Namespace
