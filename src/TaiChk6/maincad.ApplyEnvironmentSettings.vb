' Copies the loaded environment settings array SharedState.KankyoSettei into the main form's
' position and size and into many typed fields of SharedState. Numeric entries go through Val,
' text entries such as drives, printer and font are copied as they are, and on/off entries are set
' by comparing the entry with a string from Messages. ApplyEnvironmentSettings also writes back
' into KankyoSettei in place (entries 51, 90 and 271 to 274), so the array holds these adjusted
' values afterwards. KankyoSettei must be filled before that method runs, since every entry is
' read by a fixed index. WriteDefaultChitairyokuFile puts fixed defaults into ChitairyokuKankyo,
' then rewrites the binary file in KihonFolder with ChitairyokuKankyo followed by ChitairyokuSiyo.
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Every index read here must exist in KankyoSettei, or the access throws
    ''' IndexOutOfRangeException. Val gives 0 for empty or non-numeric text and stops at the first
    ''' bad character, so Val("") = 0 and Val("12abc") = 12. A missing numeric entry therefore
    ''' becomes 0 without any error. In VB a string = comparison treats Nothing as "", so an unset
    ''' entry behaves like an empty one.
    ''' </summary>
    Private Sub ApplyEnvironmentSettings()                    '環境設定ファイルの割りつけ
        ' Val returns a Double, and assigning it to an Integer property rounds it, so Val("100.5")
        ' gives 100 (round half to even).
        Me.Left = Val(SharedState.KankyoSettei(0))                                'メイン画面Ｘ座標
        Me.Top = Val(SharedState.KankyoSettei(1))                                  'メイン画面Ｙ座標
        Me.Width = Val(SharedState.KankyoSettei(2))                               'メインフォーム幅
        Me.Height = Val(SharedState.KankyoSettei(3))                               'メインフォーム高さ
        ' Only these three strings are matched. Any other text leaves WindowState as it already
        ' was. The first two matches both give Normal, so only the third one maximizes the form.
        If SharedState.KankyoSettei(4) = Messages.П() Then
            '「通常」
            Me.WindowState = FormWindowState.Normal
        ElseIf SharedState.KankyoSettei(4) = Messages.hnq() Then
            '「最小」
            Me.WindowState = FormWindowState.Normal
        ElseIf SharedState.KankyoSettei(4) = Messages.hno() Then
            '「最大」
            Me.WindowState = FormWindowState.Maximized
        End If

        ' Applies only to a normal window. If its right or bottom edge passes the screen size held
        ' in HyojiGamenW/HyojiGamenH, or either corner is negative, the form moves to 0,0 and
        ' keeps its size. For example, HyojiGamenW 1920, Left 1500 and Width 600 give 2100 > 1920,
        ' so the form moves to the origin.
        If Me.WindowState = FormWindowState.Normal Then
            If SharedState.HyojiGamenW < Me.Width + Me.Left Or
           SharedState.HyojiGamenH < Me.Height + Me.Top Or
           Me.Left < 0 Or Me.Top < 0 Then
                Me.Left = 0                                                      'メイン画面Ｘ座標
                Me.Top = 0                                                      'メイン画面Ｙ座標
            End If
        End If

        ' Common on/off pattern: an entry equal to Messages.jue() gives True, and any other text,
        ' empty included, gives False. Entries 22, 23, 40, 44, 50, 52, 63 to 66, 81, 90, 98, 100,
        ' 112, 132, 270, 280, 283, 284 and 290 follow it too.
        If SharedState.KankyoSettei(10) = Messages.jue() Then
            SharedState.FormNameChk = True                            'メインフォームへ印刷ファイル名を表示
        Else
            SharedState.FormNameChk = False                            'メインフォームへ印刷ファイル名を表示しない
        End If

        ' Inverted pattern: a match with Messages.iss() gives False and anything else gives True,
        ' so an empty entry turns the flag on. Entries 25, 91, 92 and 291 read the same way.
        If SharedState.KankyoSettei(19) = Messages.iss() Then
            'マスターテキストの情報源が「フォーム」の場合、COLOR設定無効
            SharedState.GRIDColorUpCHK = False       'メイングリッドの色変更を許可
        Else
            SharedState.GRIDColorUpCHK = True       'メイングリッドの色変更を許可
        End If

        ' Colour numbers are stored as numbers with no range check, so an empty entry gives colour
        ' number 0.
        SharedState.DfGRIDReg = Val(SharedState.KankyoSettei(20))                               'オプションテーブルのバックカラー番号

        If SharedState.KankyoSettei(22) = Messages.jue() Then
            'シートグリッドライン表示　「表示」
            SharedState.GRIDONCHK = True                'グリッドライン表示許可
        Else
            'シートグリッドライン表示　「非表示」
            SharedState.GRIDONCHK = False                 'グリッドライン表示許可
        End If

        If SharedState.KankyoSettei(23) = Messages.jue() Then
            '「表示」
            SharedState.GRIDinsatuCHK = True                'シート印刷時グリッドライン表示許可
        Else
            'シートグリッドライン表示　「非表示」
            SharedState.GRIDinsatuCHK = False                'シート印刷時グリッドライン表示許可
        End If

        SharedState.GridColor = Val(SharedState.KankyoSettei(24))                               'オプションテーブルのグリッドカラー番号

        If SharedState.KankyoSettei(25) = Messages.iss() Then
            'メインフォームへの表示方法は「フォーム」
            SharedState.GyokanChk = False                             'メインフォーム下モジ表示「表示」
        Else
            SharedState.GyokanChk = True                             'メインフォーム下モジ表示非表示
        End If

        ' Sets a lower bound of 3: Val("2") and an empty entry both give 3, while Val("5") gives
        ' 5. The entry is parsed twice, once for the test and once for the value.
        If Val(SharedState.KankyoSettei(26)) <= 3 Then
            SharedState.SitumeiHyoHaba = 3                            '縦横スケール幅を指定
        Else
            SharedState.SitumeiHyoHaba = Val(SharedState.KankyoSettei(26))            '縦横スケール幅を指定
        End If

        ' Same clamp with a lower bound of 1: "0.5" or an empty entry gives 1. Larger values pass
        ' through unchanged.
        If Val(SharedState.KankyoSettei(27)) <= 1 Then
            SharedState.HyojiKakudairitu = 1                        '画面表示形状拡大率
        Else
            SharedState.HyojiKakudairitu = Val(SharedState.KankyoSettei(27))      '画面表示形状拡大率
        End If

        ' Unlike the other flags, an empty entry 28 defaults to True. Only non-empty text that
        ' differs from Messages.jue() gives False.
        If SharedState.KankyoSettei(28) <> "" Then
            If SharedState.KankyoSettei(28) = Messages.jue() Then
                'シート印刷時倍率「枠あり」
                SharedState.SubPaneiHyoji = True                   ' シート印刷時倍率表示許可（「False」は非表示）
            Else
                SharedState.SubPaneiHyoji = False                   ' シート印刷時倍率表示許可（「False」は非表示）
            End If
        Else
            SharedState.SubPaneiHyoji = True                   ' シート印刷時倍率表示許可（「False」は非表示）
        End If

        ' These tolerances and height-dimension values are taken as they are, with no clamp, so an
        ' empty entry gives 0.
        SharedState.NanameGosa = Val(SharedState.KankyoSettei(30))                                'ななめＪｏｉｎ部角度
        SharedState.Gosa = Val(SharedState.KankyoSettei(31))                '座標比較用のクリックトラップ
        SharedState.Ykiten = Val(SharedState.KankyoSettei(35))                                      '高さ寸法の起点座標（Ｈ）
        SharedState.YHeight = Val(SharedState.KankyoSettei(36))                                      '高さ寸法高さ（Ｈ）
        SharedState.Yhaba = Val(SharedState.KankyoSettei(37))                                      '高さ寸法幅（Ｈ）
        SharedState.Ybunkatu = Val(SharedState.KankyoSettei(38))                                      '高さ寸法文字列の分割数（Ｈ）
        ' WallstatDRIVE is replaced only when entry 39 has text, so an empty entry keeps its
        ' current value. TaihiDRIVE at entry 49 works the same way.
        If SharedState.KankyoSettei(39) <> "" Then
            SharedState.WallstatDRIVE = SharedState.KankyoSettei(39)                        '壁作成時に選択すべきドライブをセット
        End If
        If SharedState.KankyoSettei(40) = Messages.jue() Then
            SharedState.KyoyoHensinChk = True                         '関連付けかんけい同時移動有り
        Else
            SharedState.KyoyoHensinChk = False                         '関連付けかんけい同時移動無し
        End If

        SharedState.SakuzuGosa = Val(SharedState.KankyoSettei(41))                                      '作図点として採用しない点の座標
        SharedState.DisplayCoords = Val(SharedState.KankyoSettei(42))                                      '座標表示の単位
        SharedState.HyojunBairitu = Val(SharedState.KankyoSettei(43))                                 '標準倍率の縮尺率
        If SharedState.KankyoSettei(44) = Messages.jue() Then
            SharedState.IdoKakuninCHK = True                         '座標の自動移動時移動確認（はい・いいえの有無）有り
        Else
            SharedState.IdoKakuninCHK = False
        End If

        ' Unlike entries 39 and 49, these four drive entries are copied even when empty, so an
        ' empty entry clears the drive held in SharedState.
        SharedState.DATADRIVE = SharedState.KankyoSettei(45)                                      '軸情報データのドライブをセット
        SharedState.DxfDrive = SharedState.KankyoSettei(46)                               'DXFファイルのドライブをセット
        SharedState.WEEDRIVE = SharedState.KankyoSettei(47)                               'WEEファイルのドライブをセット
        SharedState.T3DATADRIVE = SharedState.KankyoSettei(48)                              'シート計算用軸情報ドライブ
        If SharedState.KankyoSettei(49) <> "" Then
            SharedState.TaihiDRIVE = SharedState.KankyoSettei(49)                              '対比ファイルのドライブをセット
        End If
        If SharedState.KankyoSettei(50) = Messages.jue() Then
            SharedState.JidoHozonChk = True                         '天端高さの変更を自動記憶する
        Else
            SharedState.JidoHozonChk = False                         '天端高さの変更を自動記憶する
        End If
        ' A zero, empty or non-numeric interval is replaced in KankyoSettei itself by the text
        ' from Messages.hrm(). Val of that text then becomes JidoHozonTime, and the array keeps
        ' the replaced text.
        If Val(SharedState.KankyoSettei(51)) = 0 Then
            SharedState.KankyoSettei(51) = Messages.hrm()
        End If
        SharedState.JidoHozonTime = Val(SharedState.KankyoSettei(51))                                    '自動記憶一時間隔
        If SharedState.KankyoSettei(52) = Messages.jue() Then
            SharedState.DuplicatePresentChk = True                         '始点終点再チェック有り
        Else
            SharedState.DuplicatePresentChk = False                         '始点終点再チェック無し
        End If
        ' Zoom factor and scale display range are read as numbers with no lower bound. An empty
        ' entry gives 0.
        SharedState.ZoomBaiRitu = Val(SharedState.KankyoSettei(53))                                      '拡大縮小ズームの時の倍率
        SharedState.ScaleHyoji = Val(SharedState.KankyoSettei(54))                                      'スケール形状表示範囲
        ' These two display flags are always turned on; no setting entry controls them.
        SharedState.NanameMojiHyojiChk = True                    'ななめ寸法文字の表示をする
        SharedState.YWallTextDisplayChk = True                   '高さのある場合文字列表示有り

        SharedState.Pinsatu = SharedState.KankyoSettei(60)                               '印刷するプリンタをセット
        ' Stored as a number rather than compared with Messages, so any numeric text is accepted
        ' as it is.
        SharedState.DATEinsatuCHK = Val(SharedState.KankyoSettei(61))                                      '印刷日付表示チェック（「０」は日付を印刷しない、「１」は日付を印刷する）
        SharedState.DATEinsatu = Val(SharedState.KankyoSettei(62))                               '印刷日付設定
        If SharedState.KankyoSettei(63) = Messages.jue() Then
            SharedState.PrinetSetteiChk = True                            'プリント設定　利用する
        Else
            SharedState.PrinetSetteiChk = False                            'プリント設定　利用しない
        End If
        If SharedState.KankyoSettei(64) = Messages.jue() Then
            SharedState.BalconyPrintChk = True
        Else
            SharedState.BalconyPrintChk = False
        End If
        If SharedState.KankyoSettei(65) = Messages.jue() Then
            SharedState.KabeHotomeChk = True                            'アーチ、異形柱の壁最小作成優先
        Else
            SharedState.KabeHotomeChk = False                           '　　　　　　〃　　　　　　　　　優先とせず
        End If

        If SharedState.KankyoSettei(66) = Messages.jue() Then
            SharedState.KabeIroChk = True                            '　　 高さのある場合壁の色が付く
        Else
            SharedState.KabeIroChk = False                           '　　 高さのある場合壁の色が付く
        End If

        ' The font name and the printer at entry 60 are kept as raw text, with no check that the
        ' font or printer exists.
        SharedState.InsatuFont = SharedState.KankyoSettei(67)                              'フォントの種類
        ' These wall-input and DXF values are numeric, so an empty entry gives 0, and nothing
        ' checks their range.
        SharedState.KabeNyoryokuNO = Val(SharedState.KankyoSettei(68))                            '壁入力用の設定
        SharedState.DxfHasiraHaba = Val(SharedState.KankyoSettei(76))                             'ＤＸＦ保存の時の柱幅
        SharedState.DxfSankakuTeihen = Val(SharedState.KankyoSettei(77))                          'ＤＸＦ保存の時の三角片底辺
        SharedState.DxfSankakuTakasa = Val(SharedState.KankyoSettei(78))                          'ＤＸＦ保存の時の三角片高さ
        SharedState.DxfCADType = Val(SharedState.KankyoSettei(79))                               'ＤＸＦ出力のCADタイプ選択
        SharedState.DxfCharCount = Val(SharedState.KankyoSettei(80))                                  'ＤＸＦの算出長さテキストの小数点以下文字数
        If SharedState.KankyoSettei(81) = Messages.jue() Then
            SharedState.KetaHyojiChk = True                            '小数点以下0の表示をする場合(○)
        Else
            SharedState.KetaHyojiChk = False                            '小数点以下0の表示をしない(○)
        End If
        If SharedState.KankyoSettei(90) = Messages.jue() Then
            SharedState.FozonHenkoChk = True                            '座標範囲検査をしない
        Else
            SharedState.FozonHenkoChk = False                            '座標範囲検査をする
        End If
        ' Entry 91 uses the inverted pattern. Its result can override entry 90, so the block that
        ' follows must run after both flags have been read.
        If SharedState.KankyoSettei(91) = Messages.iss() Then
            SharedState.FozonHenkoChk2 = False                            '保存先選択有り
        Else
            SharedState.FozonHenkoChk2 = True                            '保存先選択無し
        End If
        ' When FozonHenkoChk2 is True, FozonHenkoChk is forced back to False whatever entry 90
        ' held. Entry 90 is also rewritten to Messages.iss(), so the array agrees with the forced
        ' value.
        If SharedState.FozonHenkoChk2 = True Then
            SharedState.FozonHenkoChk = False                            '座標範囲検査をする
            SharedState.KankyoSettei(90) = Messages.iss()
        End If
        If SharedState.KankyoSettei(92) = Messages.iss() Then
            SharedState.FileHozonChk = False                            '設定保存　無しで保存
        Else
            SharedState.FileHozonChk = True                            '設定保存　設定保存画面を表示せず保存
        End If
        If SharedState.KankyoSettei(98) = Messages.jue() Then
            SharedState.TextSentakuChk = True                            'テキスト編集取消ボタン
        Else
            SharedState.TextSentakuChk = False                            'テキスト編集取消ボタン
        End If
        ' The menu check mark mirrors TextSentakuChk. The menu item must already exist at this
        ' point, or the access throws NullReferenceException.
        If SharedState.TextSentakuChk = True Then
            '「レ」テキスト全選択ToolStripMenuItem
            テキスト全選択ToolStripMenuItem.Checked = True
        Else
            テキスト全選択ToolStripMenuItem.Checked = False
        End If
        If SharedState.KankyoSettei(100) = Messages.jue() Then
            SharedState.DFRenkabeMoto = True              '連壁スタート設定
        Else
            SharedState.DFRenkabeMoto = False             '連壁スタート設定
        End If
        ' Entries 110, 131, 133 and 134 become numbers through Val, even where the field name
        ' suggests a flag. Any numeric text is kept.
        SharedState.HaspChkHoho = Val(SharedState.KankyoSettei(110))                                    'はね、発錆表示指定
        If SharedState.KankyoSettei(112) = Messages.jue() Then
            SharedState.HaspDojiSyuryoChk = True               'はねバルの同時処理可否
        Else
            SharedState.HaspDojiSyuryoChk = False                            'はねバルの同時処理不可
        End If

        SharedState.KisoSiyoPrnChk = Val(SharedState.KankyoSettei(131))                                  '図面・計算書表示欄に高さの場合
        If SharedState.KankyoSettei(132) = Messages.jue() Then
            SharedState.DFOuterChk = True                            'ＤＸＦ出力の時は外周寸法線を無効
        Else
            SharedState.DFOuterChk = False                            'ＤＸＦ出力の時は外周寸法線は無効としない
        End If
        SharedState.KeijoWarimasiChk = Val(SharedState.KankyoSettei(133))                               '形状部の割増に使用する設定
        SharedState.KaikoKijunTairyokuChk = Val(SharedState.KankyoSettei(134))                                  '開口考慮基準耐力の表示をする
        ' Rows 0 to 3, columns 2 and 3 of SyokiGoseiTeigen come from entries 140 to 143 and 145 to
        ' 148. Entry 144 is skipped, and columns 0 and 1 are left as they are.
        SharedState.SyokiGoseiTeigen(0, 2) = Val(SharedState.KankyoSettei(140))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(0, 3) = Val(SharedState.KankyoSettei(141))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(1, 2) = Val(SharedState.KankyoSettei(142))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(1, 3) = Val(SharedState.KankyoSettei(143))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(2, 2) = Val(SharedState.KankyoSettei(145))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(2, 3) = Val(SharedState.KankyoSettei(146))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(3, 2) = Val(SharedState.KankyoSettei(147))                        '強度比基礎情報
        SharedState.SyokiGoseiTeigen(3, 3) = Val(SharedState.KankyoSettei(148))                        '強度比基礎情報
        ' Always True; no setting entry controls metal-fitting management.
        SharedState.KanaKanriCHK = True                            '鉄筋量、必要かべ長さの計算基本となる金具管理をする

        ' Kanamono(i) is entry 252 + i copied as text, for i from 0 to 10. For example,
        ' Kanamono(10) comes from entry 262.
        SharedState.Kanamono(0) = SharedState.KankyoSettei(252)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(1) = SharedState.KankyoSettei(253)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(2) = SharedState.KankyoSettei(254)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(3) = SharedState.KankyoSettei(255)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(4) = SharedState.KankyoSettei(256)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(5) = SharedState.KankyoSettei(257)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(6) = SharedState.KankyoSettei(258)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(7) = SharedState.KankyoSettei(259)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(8) = SharedState.KankyoSettei(260)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(9) = SharedState.KankyoSettei(261)                        '鉄筋量、必要かべ長さの計算基本となる金具
        SharedState.Kanamono(10) = SharedState.KankyoSettei(262)                        '鉄筋量、必要かべ長さの計算基本となる金具
        '利用者が設定情報を残している場合
        If SharedState.KankyoSettei(270) = Messages.jue() Then
            ' DFJokaiChk here and JokaiChk1 below both test entry 270, so they always end up equal
            ' after this method.
            SharedState.DFJokaiChk = True
        Else
            SharedState.DFJokaiChk = False
        End If
        '上貫　鉄筋量計算の可否（設定情報を残している場合、これを信用する）
        If SharedState.KankyoSettei(270) = Messages.jue() Then
            SharedState.JokaiChk1 = True
        Else
            SharedState.JokaiChk1 = False
        End If
        ''''''''''''''''''''''''端数の係り
        SharedState.TSBairitudataChk = True
        ' The fraction-handling values are fixed here and not read from the settings. They are
        ' then written into entries 271 to 274, so any loaded values there are replaced.
        SharedState.TSdataChk1 = 0
        SharedState.TSdataChk2 = 0
        SharedState.TSdataChk3 = 0
        SharedState.KankyoSettei(271) = SharedState.TSBairitudataChk
        SharedState.KankyoSettei(272) = SharedState.TSdataChk1
        SharedState.KankyoSettei(273) = SharedState.TSdataChk2
        SharedState.KankyoSettei(274) = SharedState.TSdataChk3
        ' The DF copies take the same fixed values, so the working and DF fraction settings match
        ' once this method has run.
        SharedState.DFTSBairitudataChk = SharedState.TSBairitudataChk
        SharedState.DFTSdataChk1 = SharedState.TSdataChk1
        SharedState.DFTSdataChk2 = SharedState.TSdataChk2
        SharedState.DFTSdataChk3 = SharedState.TSdataChk3
        '窓要素左右スナップ優先（する）

        If SharedState.KankyoSettei(280) = Messages.jue() Then
            SharedState.L1HasiraCHK = True                            '（する）
        Else
            SharedState.L1HasiraCHK = False                            '（しない）
        End If
        '窓　鉄筋量計算の可否
        If SharedState.KankyoSettei(283) = Messages.jue() Then
            '管理者による設定確定情報を残している。
            SharedState.NFloorLineChk = True
        Else
            SharedState.NFloorLineChk = False
        End If
        ' 端数の計算　する

        If SharedState.KankyoSettei(284) = Messages.jue() Then
            SharedState.TantyuKeisanCHK = True
        Else
            SharedState.TantyuKeisanCHK = False
        End If
        ' 地震地域係数
        SharedState.JisinTiikiKeisu = Val(SharedState.KankyoSettei(285))
        '連掛け軸高さ同一（する）
        If SharedState.KankyoSettei(290) = Messages.jue() Then
            SharedState.RekkaTeigenChk = True                         '連掛けする
        Else
            SharedState.RekkaTeigenChk = False                         '連掛けしない
        End If
        '31条の2の係り
        If SharedState.KankyoSettei(291) = Messages.iss() Then
            SharedState.Jusoku31Chk = False                         '31条の2の適用外（は住居以外に高さ制限等が適用されている場合、設定）
        Else
            SharedState.Jusoku31Chk = True                         '31条の2の適用外適用
        End If
        ''''''''''''管理者設定の軸名の向き
        SharedState.XAxisLabel = Val(SharedState.KankyoSettei(300))
        ' The axis label directions and origin entries are numeric, so empty text gives 0.
        SharedState.YAxisLabel = Val(SharedState.KankyoSettei(301))
        SharedState.SinGenten = Val(SharedState.KankyoSettei(302))
        ''''''''''''寸法線、矩形依存文字表示
        SharedState.HDhyojiChk(0) = SharedState.KankyoSettei(304)
        ' HDhyojiChk(i) is entry 304 + i copied as raw text, for i from 0 to 5.
        SharedState.HDhyojiChk(1) = SharedState.KankyoSettei(305)
        SharedState.HDhyojiChk(2) = SharedState.KankyoSettei(306)
        SharedState.HDhyojiChk(3) = SharedState.KankyoSettei(307)
        SharedState.HDhyojiChk(4) = SharedState.KankyoSettei(308)
        SharedState.HDhyojiChk(5) = SharedState.KankyoSettei(309)
        SharedState.FloorDisplayNo = Val(SharedState.KankyoSettei(315)) '開口表示設定
        ''内法墨だし壁寸法（開口除）の基本寸法
        SharedState.UtinoriKabeTaka(1) = Val(SharedState.KankyoSettei(320))
        ' UtinoriKabeTaka indices 1 to 3 come from entries 320 to 322. Index 0 is not set here.
        SharedState.UtinoriKabeTaka(2) = Val(SharedState.KankyoSettei(321))
        SharedState.UtinoriKabeTaka(3) = Val(SharedState.KankyoSettei(322))

        '単価の係り１　ダンパー処理
        SharedState.DanperName = SharedState.KankyoSettei(360)
        ' The damper name is text, and the two factors are numeric, with 0 for an empty entry.
        SharedState.DanperBairitu = Val(SharedState.KankyoSettei(361))
        SharedState.DanperBairitu1 = Val(SharedState.KankyoSettei(362))
        'スケルトン１
        SharedState.KoFormSettei(0, 0) = Val(SharedState.KankyoSettei(420))
        ' KoFormSettei takes consecutive pairs from entry 420 onwards. Row 7 is skipped, so rows 0
        ' to 6 read entries 420 + 2·row and 421 + 2·row, and rows 8 to 12 read 418 + 2·row and 419
        ' + 2·row. For example, row 8 reads 434 and 435, and row 12 reads 442 and 443.
        SharedState.KoFormSettei(0, 1) = Val(SharedState.KankyoSettei(421))
        SharedState.KoFormSettei(1, 0) = Val(SharedState.KankyoSettei(422))
        SharedState.KoFormSettei(1, 1) = Val(SharedState.KankyoSettei(423))
        SharedState.KoFormSettei(2, 0) = Val(SharedState.KankyoSettei(424))
        SharedState.KoFormSettei(2, 1) = Val(SharedState.KankyoSettei(425))
        SharedState.KoFormSettei(3, 0) = Val(SharedState.KankyoSettei(426))
        SharedState.KoFormSettei(3, 1) = Val(SharedState.KankyoSettei(427))
        SharedState.KoFormSettei(4, 0) = Val(SharedState.KankyoSettei(428))
        SharedState.KoFormSettei(4, 1) = Val(SharedState.KankyoSettei(429))
        SharedState.KoFormSettei(5, 0) = Val(SharedState.KankyoSettei(430))
        SharedState.KoFormSettei(5, 1) = Val(SharedState.KankyoSettei(431))
        SharedState.KoFormSettei(6, 0) = Val(SharedState.KankyoSettei(432))
        SharedState.KoFormSettei(6, 1) = Val(SharedState.KankyoSettei(433))
        SharedState.KoFormSettei(8, 0) = Val(SharedState.KankyoSettei(434))
        SharedState.KoFormSettei(8, 1) = Val(SharedState.KankyoSettei(435))
        SharedState.KoFormSettei(9, 0) = Val(SharedState.KankyoSettei(436))
        SharedState.KoFormSettei(9, 1) = Val(SharedState.KankyoSettei(437))
        SharedState.KoFormSettei(10, 0) = Val(SharedState.KankyoSettei(438))
        SharedState.KoFormSettei(10, 1) = Val(SharedState.KankyoSettei(439))
        SharedState.KoFormSettei(11, 0) = Val(SharedState.KankyoSettei(440))
        SharedState.KoFormSettei(11, 1) = Val(SharedState.KankyoSettei(441))
        SharedState.KoFormSettei(12, 0) = Val(SharedState.KankyoSettei(442))
        SharedState.KoFormSettei(12, 1) = Val(SharedState.KankyoSettei(443))
    End Sub

    ''' <summary>
    ''' Sets only the listed indices of ChitairyokuKankyo. Indices 0, 4 to 9, 22, 28, 29, 31, 33 to
    ''' 39, 57 to 59, 66, 68, 69, 74 to 79, 88 and 89 keep whatever they held. ChitairyokuSiyo is
    ''' not changed here and is written out as it stands.
    ''' </summary>
    Private Sub WriteDefaultChitairyokuFile()                                                               '基本ファイル壁情報
        SharedState.ChitairyokuKankyo(1) = 3                                      '単位地耐力
        SharedState.ChitairyokuKankyo(2) = 2.9                                      '単位地耐力
        SharedState.ChitairyokuKankyo(3) = 2.85                                     '単位地耐力
        SharedState.ChitairyokuKankyo(10) = 0.2                                   '必要壁量補正Ｈ（前）の最大値
        SharedState.ChitairyokuKankyo(11) = 0.2                               '必要壁量補正Ｈ（後）の最大値
        SharedState.ChitairyokuKankyo(12) = 0.1                               '必要壁量補正Ｈ（他）の最大値
        SharedState.ChitairyokuKankyo(13) = 0.4
        SharedState.ChitairyokuKankyo(14) = 0.2                                   '必要壁量補正Ｈ（前）の最大値
        SharedState.ChitairyokuKankyo(15) = 0.1                               '必要壁量補正Ｈ（後）の最大値
        SharedState.ChitairyokuKankyo(16) = 0.6                               '必要壁量補正Ｈ（他）の最大値
        SharedState.ChitairyokuKankyo(17) = 0.2
        SharedState.ChitairyokuKankyo(18) = 0.15                                   '必要壁量補正Ｈ（前）の最大値
        SharedState.ChitairyokuKankyo(19) = 1.1                               '必要壁量補正Ｈ（後）の最大値
        SharedState.ChitairyokuKankyo(20) = 0.25                               '必要壁量補正Ｈ（他）の最大値
        SharedState.ChitairyokuKankyo(21) = 0.15
        SharedState.ChitairyokuKankyo(23) = 0                               '必要壁量補正Ｈ（他）の最大値
        SharedState.ChitairyokuKankyo(24) = 0.1
        SharedState.ChitairyokuKankyo(25) = 0.07
        SharedState.ChitairyokuKankyo(26) = 0.2                               '必要壁量補正Ｈ（後）の最大値
        SharedState.ChitairyokuKankyo(27) = 0.4                               '必要壁量補正Ｈ（他）の最大値
        SharedState.ChitairyokuKankyo(30) = 0.42                               '必要壁量補正Ｈ（後）の最大値
        SharedState.ChitairyokuKankyo(32) = 0.6
        SharedState.ChitairyokuKankyo(40) = 0.35
        SharedState.ChitairyokuKankyo(41) = 0.1
        SharedState.ChitairyokuKankyo(42) = 0.15
        SharedState.ChitairyokuKankyo(43) = 0.75
        SharedState.ChitairyokuKankyo(44) = 0.1
        SharedState.ChitairyokuKankyo(45) = 0.15
        SharedState.ChitairyokuKankyo(46) = 0.85
        SharedState.ChitairyokuKankyo(47) = 0
        SharedState.ChitairyokuKankyo(48) = 0.15
        SharedState.ChitairyokuKankyo(49) = 0.4
        SharedState.ChitairyokuKankyo(50) = 0.1
        SharedState.ChitairyokuKankyo(51) = 0.1
        SharedState.ChitairyokuKankyo(52) = 0.15
        SharedState.ChitairyokuKankyo(53) = 0.8
        SharedState.ChitairyokuKankyo(54) = 0
        SharedState.ChitairyokuKankyo(55) = 0.15
        SharedState.ChitairyokuKankyo(56) = 0.6
        SharedState.ChitairyokuKankyo(60) = 0.15
        SharedState.ChitairyokuKankyo(61) = 0.17
        SharedState.ChitairyokuKankyo(62) = 0.15
        SharedState.ChitairyokuKankyo(63) = 0.34
        SharedState.ChitairyokuKankyo(64) = 0.17
        SharedState.ChitairyokuKankyo(65) = 0.1
        SharedState.ChitairyokuKankyo(67) = 0.6
        SharedState.ChitairyokuKankyo(70) = 0.57
        SharedState.ChitairyokuKankyo(71) = 1.3
        SharedState.ChitairyokuKankyo(72) = 0.6
        SharedState.ChitairyokuKankyo(73) = 0.1
        SharedState.ChitairyokuKankyo(80) = 0.15
        SharedState.ChitairyokuKankyo(81) = 0.4
        SharedState.ChitairyokuKankyo(82) = 0.15
        SharedState.ChitairyokuKankyo(83) = 0.35
        SharedState.ChitairyokuKankyo(84) = 0.15
        SharedState.ChitairyokuKankyo(85) = 24
        SharedState.ChitairyokuKankyo(86) = 0.3
        SharedState.ChitairyokuKankyo(87) = 0.25
        SharedState.ChitairyokuKankyo(90) = 0.15
        SharedState.ChitairyokuKankyo(91) = 0.4
        SharedState.ChitairyokuKankyo(92) = 0.25
        SharedState.ChitairyokuKankyo(93) = 0.5
        SharedState.ChitairyokuKankyo(94) = 24
        SharedState.ChitairyokuKankyo(95) = 20
        SharedState.ChitairyokuKankyo(96) = 3.94
        SharedState.ChitairyokuKankyo(97) = 20
        SharedState.ChitairyokuKankyo(98) = 15
        SharedState.ChitairyokuKankyo(99) = 10

        ' Dir$ returns "" when the file is absent. Deleting first matters because Binary mode does
        ' not truncate an existing file, so a longer old file would keep its trailing bytes after
        ' the new data.
        If Dir$(SharedState.KihonFolder + Messages.ºΜ()) <> "" Then
            File.Delete(SharedState.KihonFolder + Messages.ºΜ())
        End If
        ' FreeFile supplies an unused file number. It is kept in the form's _fileNumber field
        ' until FileClose releases it.
        _fileNumber = FreeFile()
        ' A record length of -1 means the default. In Binary mode each FilePut writes at the
        ' current position.
        FileOpen(_fileNumber, SharedState.KihonFolder + Messages.ºΜ(),
                 OpenMode.Binary, OpenAccess.Write, OpenShare.Default, -1)

        ' With no record number, the two arrays are written one after another: ChitairyokuKankyo
        ' first, then ChitairyokuSiyo. ArrayIsDynamic False means no size descriptor is written,
        ' so a reader must use the same element types, array sizes and order to read the file back
        ' correctly.
        FilePut(_fileNumber, SharedState.ChitairyokuKankyo, , False, False) '地耐力、鉄筋量
        FilePut(_fileNumber, SharedState.ChitairyokuSiyo, , False, False) '使用一覧

        ' Closing the file flushes the data and frees the file number for later FreeFile calls.
        FileClose(_fileNumber)
    End Sub

End Class
End Namespace
