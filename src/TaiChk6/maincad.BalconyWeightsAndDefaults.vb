' Measures balcony floor area from stored outline segments, turns entered loads and that area into
' balcony seismic weights, lays out the per-level weight groups, and saves roof, attic and wall
' finish loads. The area and weight handlers set the form's _isCalculating2 flag before changing
' text boxes and clear it again at each normal exit. The area handler empties the weight boxes, so
' weights stay blank until a weight button is pressed again. UpdateFloorLayout sizes the panels
' for SharedState.Kaidate before asking SharedState for default weights. Each save handler updates
' slots of SharedState.ChitairyokuKankyo, then rewrites one binary file under
' SharedState.KihonFolder holding that array and ChitairyokuSiyo.
Imports System.Environment
Imports System.Drawing.Printing
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "荷重計算時の重量更新処理"
    ''' <summary>
    ''' Sums the areas of all individual balcony outlines in SharedState.MensekiData and shows the
    ''' rounded total in Textバル面積2. A row belongs to outline a when column 0 equals K (2), column 7
    ''' equals 2 and column 8 equals a; an outline's rows are read in array order as a chain of
    ''' segments. If no row matches any outline, SharedState.重ＢＡＬ面積(1) is shown instead, or the box
    ''' is emptied when that value is zero.
    ''' </summary>
    Private Sub CalculateBalconyArea(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonバル床面積計算2.Click

        Dim a As Integer
        Dim b As Integer
        Dim c As Integer
        Dim K As Integer
        Dim s As Double
        Dim Mensekiv As Double

        a = 0
        b = 0
        c = 0
        K = 0
        s = 0
        Mensekiv = 0
        ' Held for the whole method and cleared before both exits, so the text changes made here
        ' run with the flag set.
        _isCalculating2 = True
        '個別床バルコニーデータ検索
        K = 2
        ' This scan only checks whether any balcony row exists; the first hit jumps to Keisan2,
        ' which rescans everything. If KobetuMensekiCount or MensekiCount is zero, the loops do
        ' nothing and the fallback below runs.
        For a = 1 To SharedState.KobetuMensekiCount
            For b = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(b, 0) = K And SharedState.MensekiData(b, 7) = 2 And SharedState.MensekiData(b, 8) = a Then GoTo Keisan2
            Next b
        Next a
        If SharedState.重ＢＡＬ面積(1) = 0 Then
            MessageBox.Show(Messages.Msg007(), Messages.Msg001(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Textバル面積2.Text = ""
            Textバル地震時重量2.Text = ""
            Textバル採用重量2.Text = ""
        Else
            MessageBox.Show(Messages.Msg008(), Messages.Msg001(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Mensekiv = SharedState.重ＢＡＬ面積(1)
            ' Rounds up to two decimals, but a remainder below a tenth of a hundredth is dropped:
            ' 1.234 becomes 124.3, Fix gives 124, so 1.24; 1.2305 becomes 123.95, Fix gives 123,
            ' so 1.23.
            Mensekiv = Fix(Mensekiv * 100 + 0.9) / 100
            Textバル面積2.Text = Format(Mensekiv, Messages.f_Keta())

        End If
        ' The weight boxes are emptied whatever the fallback found, so an old weight never sits
        ' beside a new area.
        Textバル地震時重量2.Text = ""
        Textバル採用重量2.Text = ""

        ' While the not-yet-calculated box is ticked, the balcony group is tinted light green; the
        ' weight handlers restore the normal colour once they produce a positive weight.
        If Check未計算.Checked = True Then
            Groupバルコニー重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If

        _isCalculating2 = False

        Exit Sub

Keisan2:
        ''個別床データの数ループスタート
        For a = 1 To SharedState.KobetuMensekiCount
            '初期化
            SharedState.TakakuCount = 1
            ' s holds the shoelace sum of one outline only; Mensekiv keeps the running total
            ' across outlines.
            s = 0
            '面積データ数ループスタート
            For b = 0 To SharedState.MensekiCount - 1

                '個別床バルコニーデータ検索
                If SharedState.MensekiData(b, 0) = K And SharedState.MensekiData(b, 7) = 2 And SharedState.MensekiData(b, 8) = a Then


                    ' The first segment of an outline supplies two vertices, its start (columns
                    ' 1,2) and its end (columns 4,5). Each later segment adds only its end point,
                    ' so an outline's segments must be stored in order, each starting where the
                    ' previous one ended. TakakuCount always points at the next free slot.
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(b, 1)
                        SharedState.TakakuY(1) = SharedState.MensekiData(b, 2)
                        SharedState.TakakuX(2) = SharedState.MensekiData(b, 4)
                        SharedState.TakakuY(2) = SharedState.MensekiData(b, 5)

                        SharedState.TakakuCount = 3
                    Else
                        '配列に一つづつ設定していく
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(b, 4)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(b, 5)
                        SharedState.TakakuCount = SharedState.TakakuCount + 1
                    End If
                End If
            Next b

            ' TakakuCount stays 1 when outline a has no rows, so that outline adds nothing. If the
            ' last vertex lies within SakuzuGosa of the first in both X and Y, it repeats the
            ' start and is dropped; otherwise a copy of the start is placed just past the last
            ' vertex. Either way, vertices 1 to TakakuCount-1 are the distinct corners.
            If SharedState.TakakuCount > 1 Then
                '始点と終点が同じであればカット
                If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= (SharedState.TakakuX(1) - SharedState.SakuzuGosa) And _
                        SharedState.TakakuX(SharedState.TakakuCount - 1) <= (SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And _
                        (SharedState.TakakuY(SharedState.TakakuCount - 1) >= (SharedState.TakakuY(1) - SharedState.SakuzuGosa) And _
                            SharedState.TakakuY(SharedState.TakakuCount - 1) <= (SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If
                ' Shoelace formula written as the sum of Y(b) times (next X minus previous X),
                ' wrapping at both ends: vertex 1 takes the last vertex as its previous one, and
                ' the last vertex takes vertex 1 as its next. For the square
                ' (0,0),(1000,0),(1000,1000),(0,1000) the terms are 0, 0, -1000000 and -1000000,
                ' so s is -2000000.
                For b = 1 To SharedState.TakakuCount - 1

                    If b = 1 Then
                        s = (SharedState.TakakuX(b + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(b)
                    Else
                        If b = SharedState.TakakuCount - 1 Then
                            s = s + (SharedState.TakakuX(1) - SharedState.TakakuX(b - 1)) * SharedState.TakakuY(b)
                        Else
                            s = s + (SharedState.TakakuX(b + 1) - SharedState.TakakuX(b - 1)) * SharedState.TakakuY(b)
                        End If
                    End If
                Next b
                ' Math.Abs makes the result the same whether the outline runs clockwise or
                ' anticlockwise.
                Mensekiv = Mensekiv + Math.Abs(s)
            End If
        Next a


        ' Divides by 2 to turn the doubled shoelace sum into an area, and by a further 1000000 to
        ' change coordinate units; the square above gives 2000000 / 2000000 = 1.00.
        Mensekiv = Mensekiv / 2000000
        Mensekiv = Fix(Mensekiv * 100 + 0.9) / 100
        Textバル面積2.Text = Format(Mensekiv, Messages.f_Keta())
        Textバル地震時重量2.Text = ""
        Textバル採用重量2.Text = ""

        If Check未計算.Checked = True Then
            Groupバルコニー重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If

        _isCalculating2 = False

    End Sub
    ''' <summary>
    ''' Computes the level-1 balcony seismic weight: the loads entered in the level-1 boxes are
    ''' added, multiplied by Textバル面積1, rounded the same way as the area, and shown in Textバル地震時重量1.
    ''' Val turns blank or non-numeric text into 0, so an empty area gives a weight of 0.
    ''' </summary>
    Private Sub CalculateSeismicWeight1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonバル床重量計算1.Click

        Dim Takakuv1 As Single
        Dim Takakuv2 As Single

        Takakuv1 = 0
        Takakuv2 = 0
        _isCalculating2 = True  '計算時のイベント抑止


        If Radio積雪一般.Checked = True Then
            Takakuv1 = (Val(Textバル荷重1.Text) + Val(Textバル積載1.Text) + Val(Textバル断熱荷重1.Text)) * Val(Textバル面積1.Text)
        Else
            Takakuv1 = (Val(Textバル荷重1.Text) + Val(Textバル積載1.Text) + Val(Textバル断熱荷重1.Text) + Val(Textバル積雪荷重1.Text)) * Val(Textバル面積1.Text)
        End If

        Takakuv1 = Fix(Takakuv1 * 100 + 0.9) / 100
        Takakuv2 = Fix(Takakuv2 * 100 + 0.9) / 100

        ' The displayed weight uses the seismic live load; the snow load is added only when
        ' Radio積雪一般 is not checked.
        If Radio積雪一般.Checked = True Then
            Takakuv1 = (Val(Textバル荷重1.Text) + Val(Textバル地震時積載1.Text) + Val(Textバル断熱荷重1.Text)) * Val(Textバル面積1.Text)
        Else
            Takakuv1 = (Val(Textバル荷重1.Text) + Val(Textバル地震時積載1.Text) + Val(Textバル断熱荷重1.Text) + Val(Textバル積雪荷重1.Text)) * Val(Textバル面積1.Text)
        End If

        Takakuv1 = Fix(Takakuv1 * 100 + 0.9) / 100
        Takakuv2 = Fix(Takakuv2 * 100 + 0.9) / 100
        '値を文字列に代入
        Textバル地震時重量1.Text = Format(Takakuv1, Messages.f_Keta())
        ' The tint set while the weight was unknown is removed only for a positive weight, so a
        ' zero or blank result leaves the group tinted.
        If Val(Textバル地震時重量1.Text) > 0 Then
            Groupバルコニー重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        '採用重量更新
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub
    ''' <summary>
    ''' Level-2 counterpart of CalculateSeismicWeight1; it reads the level-2 boxes and the area that
    ''' CalculateBalconyArea writes to Textバル面積2.
    ''' </summary>
    Private Sub CalculateSeismicWeight2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonバル床重量計算2.Click
        Dim Takakuv1 As Single
        Dim Takakuv2 As Single
        Takakuv1 = 0
        Takakuv2 = 0

        _isCalculating2 = True  '計算時のイベント抑止

        If Radio積雪一般.Checked = True Then
            Takakuv1 = (Val(Textバル荷重2.Text) + Val(Textバル積載2.Text) + Val(Textバル断熱荷重2.Text)) * Val(Textバル面積2.Text)
        Else
            Takakuv1 = (Val(Textバル荷重2.Text) + Val(Textバル積載2.Text) + Val(Textバル断熱荷重2.Text) + Val(Textバル断熱荷重2.Text)) * Val(Textバル面積2.Text)
        End If
        Takakuv1 = Fix(Takakuv1 * 100 + 0.9) / 100
        Takakuv2 = Fix(Takakuv2 * 100 + 0.9) / 100
        If Radio積雪一般.Checked = True Then
            Takakuv1 = (Val(Textバル荷重2.Text) + Val(Textバル地震時積載2.Text) + Val(Textバル断熱荷重2.Text)) * Val(Textバル面積2.Text)
        Else
            ' As on level 1, the snow load is included only when Radio積雪一般 is not checked.
            Takakuv1 = (Val(Textバル荷重2.Text) + Val(Textバル地震時積載2.Text) + Val(Textバル断熱荷重2.Text) + Val(Textバル積雪荷重2.Text)) * Val(Textバル面積2.Text)
        End If
        Takakuv1 = Fix(Takakuv1 * 100 + 0.9) / 100
        Takakuv2 = Fix(Takakuv2 * 100 + 0.9) / 100
        '値を文字列に代入
        Textバル地震時重量2.Text = Format(Takakuv1, Messages.f_Keta())
        If Val(Textバル地震時重量2.Text) > 0 Then
            Groupバルコニー重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If

        '採用重量更新
        RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub

#End Region

    ''' <summary>
    ''' Shows or hides the per-level weight and shear groups for SharedState.Kaidate values 0, 1 and
    ''' 2, and sets the two panel heights to match. Any other value leaves the controls unchanged,
    ''' but the scroll size and defaults below are still refreshed.
    ''' </summary>
    Private Sub UpdateFloorLayout()
        '階数
        If SharedState.Kaidate = 0 Then
            Me.Group屋根重量1.Visible = True
            Me.Group外壁重量1.Visible = True
            Me.Group内壁重量1.Visible = True

            Me.Group床重量1.Visible = False
            Me.Groupバルコニー重量1.Visible = False
            Me.Group屋根重量2.Visible = False
            Me.Group外壁重量2.Visible = False
            Me.Group内壁重量2.Visible = False
            Me.Group床重量2.Visible = False
            Me.Groupバルコニー重量2.Visible = False
            Me.Group屋根重量3.Visible = False
            Me.Group外壁重量3.Visible = False
            Me.Group内壁重量3.Visible = False
            ' Heights grow with each visible level: 545, 1285 and 2025 for the weight panel, and
            ' 540, 750 and 960 for the wall panel, with the visible shear groups stacked at fixed
            ' Top offsets.
            Panel詳細建物重量.Height = 545

            Group層せん断力3.Visible = False
            Group層せん断力2.Visible = False
            Panel必要壁量.Height = 540
        ElseIf SharedState.Kaidate = 1 Then
            Me.Group屋根重量1.Visible = True
            Me.Group外壁重量1.Visible = True
            Me.Group内壁重量1.Visible = True
            Me.Group床重量1.Visible = True
            Me.Groupバルコニー重量1.Visible = True
            Me.Group屋根重量2.Visible = True
            Me.Group外壁重量2.Visible = True
            Me.Group内壁重量2.Visible = True
            Me.Group床重量2.Visible = False
            Me.Groupバルコニー重量2.Visible = False
            Me.Group屋根重量3.Visible = False
            Me.Group外壁重量3.Visible = False
            Me.Group内壁重量3.Visible = False
            Panel詳細建物重量.Height = 1285

            Group層せん断力3.Visible = False
            Group層せん断力2.Visible = True
            Group層せん断力2.Top = 535
            Panel必要壁量.Height = 750
        ElseIf SharedState.Kaidate = 2 Then
            Me.Group屋根重量1.Visible = True
            Me.Group外壁重量1.Visible = True
            Me.Group内壁重量1.Visible = True
            Me.Group床重量1.Visible = True
            Me.Groupバルコニー重量1.Visible = True
            Me.Group屋根重量2.Visible = True
            Me.Group外壁重量2.Visible = True
            Me.Group内壁重量2.Visible = True
            Me.Group床重量2.Visible = True
            Me.Groupバルコニー重量2.Visible = True
            Me.Group屋根重量3.Visible = True
            Me.Group外壁重量3.Visible = True
            Me.Group内壁重量3.Visible = True
            Panel詳細建物重量.Height = 2025

            Group層せん断力3.Visible = True
            Group層せん断力2.Visible = True
            Group層せん断力3.Top = 535
            Group層せん断力2.Top = 745
            Panel必要壁量.Height = 960
        End If
        ' The page scrolls over both panels' heights: Mono measures them from where the docked panels
        ' stand, which a scroll made before a storey or page change leaves out of date.
        TabPage8.AutoScrollMinSize = New Size(0, Panel詳細建物重量.Height + Panel必要壁量.Height)
        '表示にあわせた重量設定（デフォルト）
        SharedState.建物重量デフォルト値()

    End Sub

    ''' <summary>
    ''' After a Yes to the confirmation, stores the three Text屋根仕上重量1x values into the
    ''' ChitairyokuKankyo triple chosen by the checked roof-finish radio (10-12, 13-15, 16-18 or
    ''' 19-21), sets slot 23, and rewrites the file. Answering No, or having Radio屋根仕上10 checked,
    ''' leaves both the array and the file untouched. If none of the five radios is checked, no
    ''' triple changes, but slot 23 and the file are still written.
    ''' </summary>
    Private Sub SaveRoofFinishLoads(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録2.Click
        Dim d3 As String = ""
        Dim d1 As String = ""

        If Radio屋根仕上11.Checked = True Then
            ' Button2 is the default button, so pressing Enter answers No.
            If MessageBox.Show(Messages.ConfirmRoofFinish1(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(10) = Val(Text屋根仕上重量11.Text)
                SharedState.ChitairyokuKankyo(11) = Val(Text屋根仕上重量12.Text)
                SharedState.ChitairyokuKankyo(12) = Val(Text屋根仕上重量13.Text)
            End If
        ElseIf Radio屋根仕上12.Checked = True Then
            If MessageBox.Show(Messages.ConfirmRoofFinish2(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(13) = Val(Text屋根仕上重量11.Text)
                SharedState.ChitairyokuKankyo(14) = Val(Text屋根仕上重量12.Text)
                SharedState.ChitairyokuKankyo(15) = Val(Text屋根仕上重量13.Text)
            End If
        ElseIf Radio屋根仕上13.Checked = True Then
            If MessageBox.Show(Messages.ConfirmRoofFinish3(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(16) = Val(Text屋根仕上重量11.Text)
                SharedState.ChitairyokuKankyo(17) = Val(Text屋根仕上重量12.Text)
                SharedState.ChitairyokuKankyo(18) = Val(Text屋根仕上重量13.Text)
            End If
        ElseIf Radio屋根仕上14.Checked = True Then
            If MessageBox.Show(Messages.ConfirmRoofFinish4(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(19) = Val(Text屋根仕上重量11.Text)
                SharedState.ChitairyokuKankyo(20) = Val(Text屋根仕上重量12.Text)
                SharedState.ChitairyokuKankyo(21) = Val(Text屋根仕上重量13.Text)
            End If
        ElseIf Radio屋根仕上10.Checked = True Then
            Exit Sub
        End If


        '地耐力地震：屋根部の場合
        '地震時積載荷重の値を取得・設定
        SharedState.ChitairyokuKankyo(23) = Val(Text屋根地震時積載1.Text)
        '地耐力ファイルへのパス
        d3 = SharedState.KihonFolder & Messages.Msg016()
        ' Dir returns an empty string when the file is absent. The existing file is deleted first
        ' because opening in Binary mode does not truncate it, and a shorter write would leave old
        ' bytes at the end; FozonHenkoChk2 chooses between File.Delete and Kill.
        d1 = Dir(d3, FileAttribute.Normal)
        If d1 <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(d3)
            Else
                Kill(d3)
            End If
        End If

        'データ書き込み処理
        _fileNumber = FreeFile()
        ' The two arrays are written back to back, ChitairyokuKankyo first. The file layout
        ' therefore depends on this order and on both array sizes, and any reader must use the
        ' same order.
        FileOpen(_fileNumber, d3, OpenMode.Binary, OpenAccess.Write)
        FilePut(_fileNumber, SharedState.ChitairyokuKankyo)
        FilePut(_fileNumber, SharedState.ChitairyokuSiyo)
        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' After a Yes, saves the attic load into ChitairyokuKankyo(30) and the attic seismic live load
    ''' into slot 32, then rewrites the same file in the same way as SaveRoofFinishLoads. Answering
    ''' No changes nothing.
    ''' </summary>
    Private Sub SaveAtticLoads(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録3.Click
        Dim d3 As String = ""
        Dim d1 As String = ""

        If MessageBox.Show(Messages.ConfirmAtticLoad(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            SharedState.ChitairyokuKankyo(30) = Val(Text小屋裏荷重1.Text)
        End If

        '地耐力地震：小屋裏部の場合
        '地震時積載荷重の値を取得
        SharedState.ChitairyokuKankyo(32) = Val(Text小屋裏地震時積載1.Text)
        '地耐力ファイルへのパス
        d3 = SharedState.KihonFolder & Messages.Msg016()
        d1 = Dir(d3, FileAttribute.Normal)
        If d1 <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(d3)
            Else
                Kill(d3)
            End If
        End If

        'データ書き込み処理
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, d3, OpenMode.Binary, OpenAccess.Write)
        FilePut(_fileNumber, SharedState.ChitairyokuKankyo)
        FilePut(_fileNumber, SharedState.ChitairyokuSiyo)
        FileClose(_fileNumber)
    End Sub

    ''' <summary>
    ''' After a Yes, stores the wall finish weights into triple 40-42, 43-45 or 46-48, chosen by the
    ''' checked wall-finish radio. Unlike the roof handler, checking Radio外壁仕上10 does not return
    ''' early: no slot changes, but the file is still rewritten from the current arrays. No seismic
    ''' live load slot is set here.
    ''' </summary>
    Private Sub SaveWallFinishLoads(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録4.Click
        Dim d3 As String = ""
        Dim d1 As String = ""
        Dim a As Integer

        a = 0


        If Radio外壁仕上11.Checked = True Then
            If MessageBox.Show(Messages.ConfirmWallFinish1(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(40) = Val(Text外壁仕上重量11.Text)
                SharedState.ChitairyokuKankyo(41) = Val(Text外壁仕上重量12.Text)
                SharedState.ChitairyokuKankyo(42) = Val(Text外壁仕上重量13.Text)
            End If
        ElseIf Radio外壁仕上12.Checked = True Then
            If MessageBox.Show(Messages.ConfirmWallFinish2(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(43) = Val(Text外壁仕上重量11.Text)
                SharedState.ChitairyokuKankyo(44) = Val(Text外壁仕上重量12.Text)
                SharedState.ChitairyokuKankyo(45) = Val(Text外壁仕上重量13.Text)
            End If
        ElseIf Radio外壁仕上13.Checked = True Then
            If MessageBox.Show(Messages.ConfirmWallFinish3(), Messages.Msg022(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                SharedState.ChitairyokuKankyo(46) = Val(Text外壁仕上重量11.Text)
                SharedState.ChitairyokuKankyo(47) = Val(Text外壁仕上重量12.Text)
                SharedState.ChitairyokuKankyo(48) = Val(Text外壁仕上重量13.Text)
            End If
        ElseIf Radio外壁仕上10.Checked = True Then
            a = 1
        End If

        '地耐力ファイルへのパス
        d3 = SharedState.KihonFolder & Messages.Msg016()
        d1 = Dir(d3, FileAttribute.Normal)
        If d1 <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(d3)
            Else
                Kill(d3)
            End If
        End If

        'データ書き込み処理
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, d3, OpenMode.Binary, OpenAccess.Write)
        FilePut(_fileNumber, SharedState.ChitairyokuKankyo)
        FilePut(_fileNumber, SharedState.ChitairyokuSiyo)
        FileClose(_fileNumber)
    End Sub


End Class
End Namespace
