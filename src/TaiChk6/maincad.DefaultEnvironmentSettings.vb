' These routines of maincad all work through the program-wide SharedState rather than through
' parameters. CheckCornerPillars scans the CadData row table for rows that should coincide in plan
' within the tolerance SakuzuGosa. When an expected row is missing it asks the user, and a Cancel
' is remembered in a SharedState flag so later calls skip the scan. The origin radio handler
' writes SinGenten before it calls MatchSinData and then GamenSaihyoji.
' SetDefaultEnvironmentSettings only writes fixed values into KankyoSettei and reads nothing.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates CadData in three nested passes. Each source row (column 0 = 9, column 8 = 1) is
    ''' paired with candidate rows (type 6 or 4, column 8 = 2) that sit at its point. For every such
    ''' pairing, a row with column 0 = 9 and column 8 = 2 must also exist at the source's point. A
    ''' missing one leads straight to the ERR2 prompt. Returns silently when everything matches or a
    ''' guard applies.
    ''' </summary>
    Private Sub CheckCornerPillars()

        Dim ilin, jlin, klin As Integer
        ilin = 0
        jlin = 0
        klin = 0

        '出隅柱チェック
        If SharedState.出隅柱１階２階Chk = True Then
            Exit Sub
        End If

        ' The ERR2 branch sets Chk2 when the user does not press OK, so after one Cancel every
        ' later call returns here without scanning. Nothing in this method sets the first flag.
        If SharedState.出隅柱１階２階Chk2 = True Then
            Exit Sub
        End If

        ' A Kaidate of 0 skips the scan entirely; any other value lets it run.
        If SharedState.Kaidate = 0 Then
            Exit Sub
        End If

        ' Rows are read from index 1 to LineCount, so row 0 is never treated as a record; with
        ' LineCount below 1 no loop body runs and the method returns normally.
        For ilin = 1 To SharedState.LineCount
            '筋違いのデータを抽出
            If SharedState.CadData(ilin, 0) = 9 And SharedState.CadData(ilin, 8) = 1 Then
                ' Every row, including rows before and after ilin, is tried as a partner; the type
                ' 6 test runs first, so a row can reach the type 4 branch only when it is not a
                ' matching type 6 row.
                For jlin = 1 To SharedState.LineCount
                    '柱データ
                    If SharedState.CadData(jlin, 0) = 6 And SharedState.CadData(jlin, 8) = 2 And _
                      SharedState.CadData(jlin, 1) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 1) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                      SharedState.CadData(jlin, 2) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 2) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then

                        ' Positions match when both coordinates lie within SakuzuGosa inclusive:
                        ' with the source at (1000, 2000) and SakuzuGosa 5, a row at (1005, 1996)
                        ' passes, while (1006, 2000) fails.
                        For klin = 1 To SharedState.LineCount
                            If SharedState.CadData(klin, 0) = 9 And SharedState.CadData(klin, 8) = 2 And _
                               SharedState.CadData(klin, 1) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(klin, 1) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                               SharedState.CadData(klin, 2) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(klin, 2) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then
                                ' The first matching row ends this search only; the jlin loop
                                ' carries on, so every other partner at the same point triggers
                                ' its own search.
                                Exit For
                            ElseIf klin = SharedState.LineCount Then
                                ' The match test comes before this ElseIf, so a match on the last
                                ' row is still accepted. Otherwise the jump abandons all three
                                ' loops, so at most one prompt appears per call, for the first gap
                                ' found in scan order.
                                GoTo ERR2
                            End If
                        Next klin
                    ElseIf SharedState.CadData(jlin, 0) = 4 And SharedState.CadData(jlin, 8) = 2 Then
                        ' Type 4 rows are compared by their start point in columns 1 and 2 first.
                        ' Their end point in columns 3 and 4 is checked only when the start does
                        ' not match, so a row whose two ends both lie near the point causes only
                        ' one search.
                        If SharedState.CadData(jlin, 1) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 1) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                           SharedState.CadData(jlin, 2) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 2) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then
                            ' Same search as for type 6 partners: a matching row at the source's
                            ' point ends it, and reaching LineCount without one jumps to ERR2.
                            For klin = 1 To SharedState.LineCount
                                If SharedState.CadData(klin, 0) = 9 And SharedState.CadData(klin, 8) = 2 And _
                                   SharedState.CadData(klin, 1) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(klin, 1) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                                   SharedState.CadData(klin, 2) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(klin, 2) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then
                                    Exit For
                                ElseIf klin = SharedState.LineCount Then
                                    GoTo ERR2
                                End If
                            Next klin
                        ElseIf SharedState.CadData(jlin, 3) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 3) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                          SharedState.CadData(jlin, 4) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(jlin, 4) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then
                            ' End-point match: the search is still made around the source row's
                            ' point, not around the partner's end point.
                            For klin = 1 To SharedState.LineCount
                                If SharedState.CadData(klin, 0) = 9 And SharedState.CadData(klin, 8) = 2 And _
                                   SharedState.CadData(klin, 1) >= SharedState.CadData(ilin, 1) - SharedState.SakuzuGosa And SharedState.CadData(klin, 1) <= SharedState.CadData(ilin, 1) + SharedState.SakuzuGosa And _
                                   SharedState.CadData(klin, 2) >= SharedState.CadData(ilin, 2) - SharedState.SakuzuGosa And SharedState.CadData(klin, 2) <= SharedState.CadData(ilin, 2) + SharedState.SakuzuGosa Then
                                    Exit For
                                ElseIf klin = SharedState.LineCount Then
                                    GoTo ERR2
                                End If
                            Next klin
                        End If
                    End If
                Next jlin
            End If
        Next ilin

        ' Needed so that a scan without gaps returns here instead of falling through into the
        ' prompt below.
        Exit Sub

        '筋交い位置が異なるとき
ERR2:
        ' Any result other than OK, including closing the box, sets Chk2 and suppresses future
        ' checks. Pressing OK changes no flag, so the next call scans and may prompt again.
        If MessageBox.Show(Messages.ork() _
            , Messages.ilu() _
            , MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.OK Then

            SharedState.出隅柱１階２階Chk2 = True

            Exit Sub
        End If


    End Sub

    '原点位置
    Private Sub OnOriginRadioChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Radio原点右下.CheckedChanged, Radio原点左下.CheckedChanged, Radio原点右上.CheckedChanged, Radio原点左上.CheckedChanged

        ' No Try block guards this method, so the cursor goes back to Default only when
        ' MatchSinData and GamenSaihyoji return normally.
        Cursor.Current = Cursors.WaitCursor

        ' All four buttons are reset to the control colour first, so only the one found checked
        ' below keeps the highlight.
        Radio原点左下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio原点左上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio原点右下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Radio原点右上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

        ' CheckedChanged fires for the button losing its check as well as the one gaining it, so
        ' one switch can run this handler twice. Each run reads the current Checked states, so
        ' both runs give the same SinGenten. If no button is checked, SinGenten keeps its old
        ' value but the two calls below still run.
        If Radio原点左下.Checked = True Then
            ' Mapping: Radio原点左下 gives 0, Radio原点左上 1, Radio原点右上 2, Radio原点右下 3; the ElseIf chain
            ' takes the first checked button in that order.
            SharedState.SinGenten = 0
            Radio原点左下.BackColor = Color.FromArgb(192, 255, 255)
        ElseIf Radio原点左上.Checked = True Then
            SharedState.SinGenten = 1
            Radio原点左上.BackColor = Color.FromArgb(192, 255, 255)
        ElseIf Radio原点右上.Checked = True Then
            SharedState.SinGenten = 2
            Radio原点右上.BackColor = Color.FromArgb(192, 255, 255)
        ElseIf Radio原点右下.Checked = True Then
            SharedState.SinGenten = 3
            Radio原点右下.BackColor = Color.FromArgb(192, 255, 255)
        End If

        '起動
        MatchSinData()

        ' Runs only after SinGenten has been written and MatchSinData has returned, so both calls
        ' see the newly chosen origin.
        GamenSaihyoji()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Locks the main form's toolbar and tabs, then opens sekeisya without waiting. Show returns at
    ''' once, and nothing here re-enables ToolStrip1 or TabControl1.
    ''' </summary>
    Private Sub OnDesignerSelectClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button設計者選択.Click
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        ' SekeiFormChk is cleared before sekeisya is shown, so it is already False when the form
        ' appears.
        SharedState.SekeiFormChk = False
        sekeisya.Show()
    End Sub


    ''' <summary>
    ''' Writes the default value of each used KankyoSettei slot. The indices are sparse: slots such
    ''' as 5 to 8 are never written, so they keep whatever they held before the call. The highest
    ''' index written is 497, so the array must have at least 498 elements or the last assignments
    ''' throw.
    ''' </summary>
    Private Sub SetDefaultEnvironmentSettings()
        ' 環境設定

        'リンク１
        SharedState.KankyoSettei(0) = Messages.П 'リンクソフト格納場所
        ' Several slots share one Messages member, so changing that member changes all of their
        ' defaults together.
        SharedState.KankyoSettei(1) = Messages.П 'リンクソフト格納場所
        SharedState.KankyoSettei(2) = Messages.oqs 'リンク元
        SharedState.KankyoSettei(3) = Messages.oqt 'リンク先
        SharedState.KankyoSettei(4) = Messages.П 'リンク先格納場所
        SharedState.KankyoSettei(9) = Messages.П 'リンク先データファイル

        'ローカル設定
        SharedState.KankyoSettei(10) = Messages.iss '開く場所
        SharedState.KankyoSettei(19) = Messages.jue '図面を閉じない

        'リンク１
        SharedState.KankyoSettei(20) = Messages.oqu
        SharedState.KankyoSettei(22) = Messages.jue
        SharedState.KankyoSettei(23) = Messages.iss
        SharedState.KankyoSettei(24) = Messages.П

        'リンク２
        SharedState.KankyoSettei(25) = Messages.jue
        SharedState.KankyoSettei(26) = Messages.hnl
        SharedState.KankyoSettei(27) = Messages.hnq
        SharedState.KankyoSettei(28) = Messages.jue

        'ウィンドウを最大化
        SharedState.KankyoSettei(30) = Messages.oqv
        SharedState.KankyoSettei(31) = Messages.oqw

        '初期起動時は、設計者選択を開く
        SharedState.KankyoSettei(35) = Messages.oey
        SharedState.KankyoSettei(36) = Messages.oqw

        '上棟設定
        SharedState.KankyoSettei(37) = Messages.oqw 'コンボボックス(X通り・Y通り)
        SharedState.KankyoSettei(38) = Messages.hqx

        '拡張子
        SharedState.KankyoSettei(39) = ""

        '設計変更を開く
        SharedState.KankyoSettei(40) = Messages.jue

        '変更一覧表自動 再表示
        SharedState.KankyoSettei(41) = Messages.lgs
        SharedState.KankyoSettei(42) = Messages.oqx
        SharedState.KankyoSettei(43) = Messages.hno

        '変更一覧表自動 最大化
        SharedState.KankyoSettei(44) = Messages.jue

        '変更一覧表自動 最大化
        SharedState.KankyoSettei(45) = ""

        '変更一覧表自動 再表示
        SharedState.KankyoSettei(46) = ""
        SharedState.KankyoSettei(47) = ""
        SharedState.KankyoSettei(48) = ""

        '作図オート設定
        SharedState.KankyoSettei(49) = ""

        'チェック一覧表を閉じる
        SharedState.KankyoSettei(50) = Messages.iss
        SharedState.KankyoSettei(51) = Messages.hrm
        SharedState.KankyoSettei(52) = Messages.jue

        'CADソフト設定
        SharedState.KankyoSettei(53) = Messages.ª
        SharedState.KankyoSettei(54) = Messages.hno

        '終了時の確認をするか
        SharedState.KankyoSettei(59) = Messages.hnq

        'パスワード
        SharedState.KankyoSettei(60) = ""

        '初期起動時、バージョンアップ情報を見るをチェックする
        SharedState.KankyoSettei(61) = Messages.hnq

        '建築年月日
        SharedState.KankyoSettei(62) = Messages.П

        '作図時の 図面読込時にチェック一覧表を開く
        SharedState.KankyoSettei(63) = Messages.iss
        SharedState.KankyoSettei(64) = Messages.iss
        SharedState.KankyoSettei(65) = Messages.iss
        SharedState.KankyoSettei(66) = Messages.iss

        '単一アイコン表示設定を読み込む
        SharedState.KankyoSettei(67) = Messages.һ 'チェック

        '最大化で開く
        SharedState.KankyoSettei(68) = Messages.hrj 'CADソフト実行時

        '終了時には保存し間違いなければ、ソフトを閉じる。
        SharedState.KankyoSettei(69) = Messages.hnq

        'JV-PCRE連動
        SharedState.KankyoSettei(76) = Messages.oqv 'ウィンドウを最大化で開く
        SharedState.KankyoSettei(77) = Messages.oqy 'フォームの位置を固定
        SharedState.KankyoSettei(78) = Messages.oqz '最小化
        SharedState.KankyoSettei(79) = Messages.hnq '他ソフト初期起動回避
        SharedState.KankyoSettei(80) = Messages.hrm '他ソフトファイル検索中
        SharedState.KankyoSettei(81) = Messages.iss '他ソフト開く場所

        'チェック開始時に一覧表を閉じる
        SharedState.KankyoSettei(90) = Messages.iss
        SharedState.KankyoSettei(91) = Messages.jue

        '通常時に一覧表を開いたままにする
        SharedState.KankyoSettei(92) = Messages.jue

        '設計者選択しないと入力出来ない
        SharedState.KankyoSettei(98) = Messages.iss

        'フォームがエラー一覧表で被った時、自動で閉じる
        SharedState.KankyoSettei(100) = Messages.jue

        '建築年月日
        SharedState.KankyoSettei(110) = Messages.П

        '全てのフォームに適応
        SharedState.KankyoSettei(112) = Messages.jue

        '通り芯などデータ位置初期値
        SharedState.KankyoSettei(131) = 0
        ' Integers and strings are mixed in this array; with Option Strict Off the numeric values
        ' 0 and 1 are converted implicitly to the element type when stored.
        SharedState.KankyoSettei(132) = Messages.iss
        SharedState.KankyoSettei(133) = 1
        SharedState.KankyoSettei(134) = 1

        '他ソフト上段に表示
        SharedState.KankyoSettei(240) = Messages.jue

        '各種設定状態保存
        SharedState.KankyoSettei(252) = Messages.ora 'リンク１
        SharedState.KankyoSettei(253) = Messages.orb
        SharedState.KankyoSettei(254) = Messages.orc
        SharedState.KankyoSettei(255) = Messages.ord
        SharedState.KankyoSettei(256) = Messages.ore 'リンク２
        SharedState.KankyoSettei(257) = Messages.orf
        SharedState.KankyoSettei(258) = Messages.org
        SharedState.KankyoSettei(259) = Messages.orh
        SharedState.KankyoSettei(260) = Messages.ori
        SharedState.KankyoSettei(261) = Messages.orj
        SharedState.KankyoSettei(262) = ""

        SharedState.KankyoSettei(270) = Messages.jue 'データ出力
        SharedState.KankyoSettei(271) = Messages.jue 'ポインタ確認をする

        ' Slots 272 to 274 take the numeric default 0 rather than a Messages value.
        SharedState.KankyoSettei(272) = 0
        SharedState.KankyoSettei(273) = 0
        SharedState.KankyoSettei(274) = 0

        '作図オート設定
        SharedState.KankyoSettei(280) = Messages.jue
        SharedState.KankyoSettei(283) = Messages.jue
        SharedState.KankyoSettei(284) = Messages.jue
        SharedState.KankyoSettei(285) = Messages.hnq
        SharedState.KankyoSettei(286) = Messages.hnq

        '初期起動・設計者選択
        SharedState.KankyoSettei(290) = Messages.iss
        SharedState.KankyoSettei(291) = Messages.jue '最大化で開く

        '他ソフトリンク連動
        SharedState.KankyoSettei(300) = Messages.П 'ウィンドウを最大化で開く
        SharedState.KankyoSettei(301) = Messages.П 'ウィンドウフォームの位置を固定
        SharedState.KankyoSettei(302) = Messages.П '最小化
        SharedState.KankyoSettei(304) = Messages.hnq '同じ場所の図面は保存せずリンク元を更新

        SharedState.KankyoSettei(305) = Messages.hnq '環境設定をコピー時確認

        SharedState.KankyoSettei(306) = Messages.hnq '表示・CADソフト初期起動回避

        SharedState.KankyoSettei(307) = Messages.hnq 'jvpcre初期起動回避

        SharedState.KankyoSettei(308) = Messages.hnq '他ソフト非表示のまま開く

        SharedState.KankyoSettei(309) = Messages.hnq 'チェック・CADソフト初期起動回避

        SharedState.KankyoSettei(315) = Messages.П '他ソフトCADソフト実行時

        '他ソフト
        SharedState.KankyoSettei(320) = Messages.hnl '操作するソフトを選択
        SharedState.KankyoSettei(321) = Messages.hnl '工番
        SharedState.KankyoSettei(322) = Messages.hnl '物件名
        ' Slots 325 to 348 are cleared to empty strings; 323 and 324 sit in a gap, so they keep
        ' their previous contents.
        SharedState.KankyoSettei(325) = ""
        SharedState.KankyoSettei(326) = ""
        SharedState.KankyoSettei(327) = ""
        SharedState.KankyoSettei(328) = ""
        SharedState.KankyoSettei(329) = ""
        SharedState.KankyoSettei(330) = ""
        SharedState.KankyoSettei(331) = ""
        SharedState.KankyoSettei(332) = ""
        SharedState.KankyoSettei(333) = ""
        SharedState.KankyoSettei(334) = ""
        SharedState.KankyoSettei(335) = ""
        SharedState.KankyoSettei(336) = ""
        SharedState.KankyoSettei(337) = ""
        SharedState.KankyoSettei(338) = ""
        SharedState.KankyoSettei(339) = ""
        SharedState.KankyoSettei(340) = ""
        SharedState.KankyoSettei(341) = ""
        SharedState.KankyoSettei(342) = ""
        SharedState.KankyoSettei(343) = ""
        SharedState.KankyoSettei(344) = ""
        SharedState.KankyoSettei(345) = ""
        SharedState.KankyoSettei(346) = ""
        SharedState.KankyoSettei(347) = ""
        SharedState.KankyoSettei(348) = ""
        SharedState.KankyoSettei(350) = Messages.hrm '他ソフトファイル検索中
        SharedState.KankyoSettei(351) = Messages.hwo '他ソフトファイルがある場合   新規作図時   作成フォームを自動で開く
        SharedState.KankyoSettei(352) = Messages.hws '他ソフトファイルがある場合   新規作図時   作図オートも　チェック
        SharedState.KankyoSettei(353) = Messages.oeh 'チェック時 他ソフト確認フォームを閉じる
        SharedState.KankyoSettei(354) = Messages.П '作成フォームを閉じる
        SharedState.KankyoSettei(360) = ""
        SharedState.KankyoSettei(361) = ""
        SharedState.KankyoSettei(362) = ""

        ' Slots 370 to 379 are also reset to empty strings, along with 360 to 362 above.
        SharedState.KankyoSettei(370) = ""
        SharedState.KankyoSettei(371) = ""
        SharedState.KankyoSettei(372) = ""
        SharedState.KankyoSettei(373) = ""
        SharedState.KankyoSettei(374) = ""
        SharedState.KankyoSettei(375) = ""
        SharedState.KankyoSettei(376) = ""
        SharedState.KankyoSettei(377) = ""
        SharedState.KankyoSettei(378) = ""
        SharedState.KankyoSettei(379) = ""

        SharedState.KankyoSettei(400) = Messages.П 'ウィンドウを最大化で開く
        ' Slot 401 is emptied while its neighbours 400, 402 and 403 take the same Messages value.
        SharedState.KankyoSettei(401) = ""
        SharedState.KankyoSettei(402) = Messages.П 'ウィンドウフォームの位置を固定
        SharedState.KankyoSettei(403) = Messages.П '最小化

        SharedState.KankyoSettei(404) = Messages.hnq '同じ場所の図面は保存せずリンク元を更新

        SharedState.KankyoSettei(405) = Messages.П '環境設定をコピー時確認

        SharedState.KankyoSettei(406) = Messages.П '表示・CADソフト初期起動回避

        SharedState.KankyoSettei(407) = Messages.П 'jvpcre初期起動回避

        SharedState.KankyoSettei(409) = Messages.hnq '他ソフト非表示のまま開く

        SharedState.KankyoSettei(410) = Messages.hnq 'チェック・CADソフト初期起動回避


        ' Slots 411 and 412 take a different default from 413 and 414, although their comments
        ' describe related settings.
        SharedState.KankyoSettei(411) = Messages.hnq '工番不一致をチェック
        SharedState.KankyoSettei(412) = Messages.hnq '物件名不一致をチェック
        SharedState.KankyoSettei(413) = Messages.П '工番不一致をエラーにする
        SharedState.KankyoSettei(414) = Messages.П '物件名不一致をエラーにする
        SharedState.KankyoSettei(420) = Messages.П '起動時、empフォルダーを作る
        SharedState.KankyoSettei(421) = Messages.П '金物表示の業者順に小さい数字を上に表示する
        SharedState.KankyoSettei(422) = Messages.П 'jvプリンター　設定
        SharedState.KankyoSettei(423) = Messages.П '本紙印刷　開始時刻
        SharedState.KankyoSettei(424) = Messages.П '本紙印刷　終了時刻
        SharedState.KankyoSettei(425) = Messages.П '本紙印刷　更新時間
        SharedState.KankyoSettei(426) = Messages.П '許可時間　開始時刻
        SharedState.KankyoSettei(427) = Messages.П '許可時間　終了時刻
        SharedState.KankyoSettei(428) = Messages.П '保存時間
        SharedState.KankyoSettei(429) = Messages.П '接続時間
        SharedState.KankyoSettei(430) = Messages.П 'サーバー法人名保存
        SharedState.KankyoSettei(431) = Messages.П 'サーバー　ログインID保存
        SharedState.KankyoSettei(432) = Messages.П 'サーバー　ログインパスワード保存
        SharedState.KankyoSettei(433) = Messages.П 'ドライブ　ログインID保存
        SharedState.KankyoSettei(434) = Messages.П 'ドライブ　ログインパスワード保存
        SharedState.KankyoSettei(435) = Messages.П '起動時　JVサーバーから更新
        SharedState.KankyoSettei(436) = Messages.П 'フォルダーから更新
        SharedState.KankyoSettei(437) = Messages.П '単一アイコン表示設定
        SharedState.KankyoSettei(438) = Messages.П 'チェック　他ソフト連動
        SharedState.KankyoSettei(439) = Messages.П '操作するソフトを指定する
        SharedState.KankyoSettei(440) = Messages.П 'logoff機能を使用する
        SharedState.KankyoSettei(441) = Messages.П '最初に編集データも表示する
        SharedState.KankyoSettei(442) = Messages.П '変更一覧表　編集データ読み込み時に自動的に開く
        SharedState.KankyoSettei(443) = Messages.П '変更一覧表　編集データ読み込み時に閉じる

        SharedState.KankyoSettei(473) = Messages.hnq '常に最前面に表示する
        SharedState.KankyoSettei(474) = Messages.П 'クイックパースペクティブ情報取得
        SharedState.KankyoSettei(475) = Messages.П '設定値を消去	JVリンクファイル
        SharedState.KankyoSettei(476) = Messages.П '設定値を消去	JV他ソフトファイル
        SharedState.KankyoSettei(477) = Messages.П '他ソフトファイルの情報でsvfファイルの書き換え時に確認する
        SharedState.KankyoSettei(478) = Messages.П 'もし既に完了していたら他ソフトファイルのみ読み込んで解除入力する？
        SharedState.KankyoSettei(479) = Messages.П 'empフォルダー内にJV-CADがあり保存した状態にする
        ' Slots 480 to 494 start empty; their comments pair them by suffix, even index with the 部材
        ' setting and odd index with the 金物 setting.
        SharedState.KankyoSettei(480) = "" '部材ごとの建具ファイル保管フォルダー階層設定X
        SharedState.KankyoSettei(481) = "" '金物ごとの建具ファイル保管フォルダー階層設定X
        SharedState.KankyoSettei(482) = "" '部材ごとの建具ファイル保管フォルダー階層設定Y
        SharedState.KankyoSettei(483) = "" '金物ごとの建具ファイル保管フォルダー階層設定Y
        SharedState.KankyoSettei(484) = "" '部材ごとの建具ファイル保管フォルダー階層設定Z
        SharedState.KankyoSettei(485) = "" '金物ごとの建具ファイル保管フォルダー階層設定Z
        SharedState.KankyoSettei(486) = "" '部材ごとの建具ファイル保管フォルダー階層設定+
        SharedState.KankyoSettei(487) = "" '金物ごとの建具ファイル保管フォルダー階層設定+
        SharedState.KankyoSettei(488) = "" '部材ごとの建具ファイル保管フォルダー階層設定-
        SharedState.KankyoSettei(489) = "" '金物ごとの建具ファイル保管フォルダー階層設定-
        SharedState.KankyoSettei(490) = "" '部材ごとの建具ファイル保管フォルダー階層設定*
        SharedState.KankyoSettei(491) = "" '金物ごとの建具ファイル保管フォルダー階層設定*
        SharedState.KankyoSettei(492) = "" '部材ごとの建具ファイル保管フォルダー階層設定/
        SharedState.KankyoSettei(493) = "" '金物ごとの建具ファイル保管フォルダー階層設定/
        SharedState.KankyoSettei(494) = "" '部材ごとの建具ファイル保管フォルダー階層設定
        ' The last three slots, 495 to 497, share a single Messages default.
        SharedState.KankyoSettei(495) = Messages.lzu '部材ごとの建具ファイル保管フォルダー-S
        SharedState.KankyoSettei(496) = Messages.lzu '横倍
        SharedState.KankyoSettei(497) = Messages.lzu '縦倍

    End Sub


End Class
End Namespace
