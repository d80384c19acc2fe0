' Snaps a clicked point to the nearest endpoint or point mark near it. CollectNearbyPoints reads
' the click from ClickX and BaseOffset and searches, in this order, back data in
' SharedState.DxfData1 to DxfData3, drawing lines in SharedState.CadData, point marks, and the
' pending lines in SavedCadData. A coordinate counts as a hit when it lies inside a square of
' half-width SharedState.Gosa around the click, and each hit is stored with its distance. The
' nearest hit is written back into ClickX and BaseOffset and PointSnapping is set to True;
' otherwise the console beeps and the click is left as it was. The sources searched depend on
' three menu items, the floor in SharedState.Kaisu, the mode in SharedState.WorkSentakuSyile and
' the floor radio buttons.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "　点引張！"

    ''' <summary>
    ''' ClickX and BaseOffset serve as both input and result: the search box is centred on them, and
    ''' a successful pick overwrites them in place. Callers that need the raw click must copy it
    ''' before calling. Nothing is returned; success shows only through PointSnapping becoming True.
    ''' </summary>
    Private Sub CollectNearbyPoints()
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer

        ' Floor compared with CadData column 8 in the attic view (Kaisu 4). It is set from
        ' SharedState.Kaidate and stays 0 when Kaidate is not 0, 1 or 2.
        Dim kai As Integer = 0 'Select Caseの階
        Dim kt1 As Object 'キャッチした本数
        ' Besides holding the smallest distance, a value of 0 is read at Line10 as "nothing picked
        ' yet", so the final loop there can tell a fresh search from one already settled at Line7.
        Dim kt3 As Object '最小値
        ' Candidate table filled from row 1 upward, so row 0 is never used; kt1 is always the
        ' index of the last filled row.
        Dim kt2(200, 2) As Object


        kt1 = 0 'キャッチ数
        kt3 = 0 '最小値
        ' The first branch is empty so that control falls into the back-data search. That search
        ' is also reached when 一般バックデータ表示 is off and バックデータ表示 is on. Only when both are off does
        ' it jump straight to the drawing-line test at line3.
        If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then

        ElseIf Me.バックデータ表示ToolStripMenuItem.Checked = False Then
            ' No back data is shown, so the back-data search is skipped entirely.
            GoTo line3
        End If


        '入力軸データから
        If SharedState.Kaisu = 1 Then
            ' Each DxfData row holds two endpoints: columns 1 and 2 give the first point's x and
            ' y, and columns 3 and 4 give the second point's. A count of 0 skips the loop.
            If SharedState.DxfData1count > 0 Then
                For i = 1 To SharedState.DxfData1count
                    ' j picks the endpoint: j = 1 reads columns 1 and 2, and j = 2 reads columns 3
                    ' and 4, through j * 2 - 1 and j * 2.
                    For j = 1 To 2
                        ' The test is a square box, not a circle. With ClickX 100, BaseOffset 200
                        ' and Gosa 10, the point (108, 195) is caught at distance √89 ≈ 9.43,
                        ' while (95, 211) is rejected because 211 exceeds 210. A corner hit such
                        ' as (110, 210) lies about 14.1 away.
                        If ClickX - SharedState.Gosa <= SharedState.DxfData1(i, j * 2 - 1) And SharedState.DxfData1(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData1(i, j * 2) And SharedState.DxfData1(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData1(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData1(i, j * 2)
                            ' The distance is measured from the original click and is used only to
                            ' rank the hits.
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData1(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData1(i, j * 2)) ^ 2)
                            ' Once the count reaches exactly 20, the rest of the data is not
                            ' scanned and the hits found so far are ranked.
                            If kt1 = 20 Then GoTo Line0
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If Me.RadioButton上階.Checked = True And SharedState.DxfData2count > 0 Then
                ' On floor 1, the 上階 radio button adds floor 2's back data to the same candidate
                ' table. Its hits compete with floor 1's hits on distance alone.
                For i = 1 To SharedState.DxfData2count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData2(i, j * 2 - 1) And SharedState.DxfData2(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData2(i, j * 2) And SharedState.DxfData2(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData2(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData2(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData2(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData2(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line0
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If kt1 = 0 Then
                ' No back-data hit. With 一般バックデータ表示 off the click beeps; with it on the drawing
                ' lines are still searched.
                If Me.一般バックデータ表示ToolStripMenuItem.Checked = False Then GoTo line11
                GoTo line4
            End If
line0:      '捕まえた数が2以上の場合の最小値
            ' With 一般バックデータ表示 checked this pick is skipped, and the candidates in kt2 are
            ' ranked with those of the drawing-line scan, all measured from the original click.
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then GoTo line4
            ' The first candidate is taken unconditionally, and a later one replaces it only when
            ' it is strictly nearer, so ties go to the candidate found first. For distances 5, 3,
            ' 3 the second candidate wins.
            For m = 1 To kt1
                If m = 1 Then   '最初である場合は、無条件で240以下
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                ElseIf kt3 > kt2(m, 2) Then '次に240以下である場合は
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                End If
            Next
            ' ClickX and BaseOffset now hold the picked point.
            PointSnapping = True '20181130 点引張り中(壁端表示画面White)
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then
                GoTo line4
            Else
                ' The drawing lines and pending lines are not searched on this path, so a
                ' back-data hit takes priority over them.
                Exit Sub
            End If
        ElseIf SharedState.Kaisu = 2 Then
            ' Floor 2 searches its own back data first, then adds data from one neighbouring floor
            ' chosen by the radio buttons.
            If SharedState.DxfData2count > 0 Then
                For i = 1 To SharedState.DxfData2count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData2(i, j * 2 - 1) And SharedState.DxfData2(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData2(i, j * 2) And SharedState.DxfData2(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData2(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData2(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData2(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData2(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line1
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If Me.RadioButton下階.Checked = True And SharedState.DxfData1count > 0 Then
                ' The 下階 button adds floor 1's data and the 上階 button adds floor 3's. Because
                ' these are ElseIf branches, at most one neighbour is searched.
                For i = 1 To SharedState.DxfData1count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData1(i, j * 2 - 1) And SharedState.DxfData1(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData1(i, j * 2) And SharedState.DxfData1(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData1(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData1(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData1(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData1(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line1
                        End If
                    Next j
                Next i
            ElseIf Me.RadioButton上階.Checked = True And SharedState.DxfData3count > 0 Then
                For i = 1 To SharedState.DxfData3count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData3(i, j * 2 - 1) And SharedState.DxfData3(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData3(i, j * 2) And SharedState.DxfData3(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData3(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData3(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData3(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData3(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line1
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If kt1 = 0 Then
                ' As on floor 1, an empty result beeps unless 一般バックデータ表示 is on.
                If Me.一般バックデータ表示ToolStripMenuItem.Checked = False Then GoTo line11
                GoTo line4
            End If
Line1:      '捕まえた数が2以上の場合の最小値
            ' The pick below mirrors the one after Line0 and uses the same tie rule.
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then GoTo line4
            For m = 1 To kt1
                If m = 1 Then   '最初である場合は、無条件で240以下
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                ElseIf kt3 > kt2(m, 2) Then '次に240以下である場合は
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                End If
            Next
            PointSnapping = True '20181130 点引張り中(壁端表示画面White)
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then
                GoTo line4
            Else
                Exit Sub
            End If
        ElseIf SharedState.Kaisu = 3 Then
            ' Floor 3 can add only the floor below (DxfData2), through the 下階 button; 上階 has no
            ' effect here.
            If SharedState.DxfData3count > 0 Then
                For i = 1 To SharedState.DxfData3count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData3(i, j * 2 - 1) And SharedState.DxfData3(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData3(i, j * 2) And SharedState.DxfData3(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData3(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData3(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData3(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData3(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line2
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If Me.RadioButton下階.Checked = True And SharedState.DxfData2count > 0 Then
                For i = 1 To SharedState.DxfData2count
                    For j = 1 To 2
                        If ClickX - SharedState.Gosa <= SharedState.DxfData2(i, j * 2 - 1) And SharedState.DxfData2(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                               BaseOffset - SharedState.Gosa <= SharedState.DxfData2(i, j * 2) And SharedState.DxfData2(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.DxfData2(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.DxfData2(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.DxfData2(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.DxfData2(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line2
                        End If
                    Next j
                Next i
            End If
            '連コレ追加部分

            If kt1 = 0 Then
                If Me.一般バックデータ表示ToolStripMenuItem.Checked = False Then GoTo line11
                GoTo line4
            End If
Line2:      '捕まえた数が2以上の場合の最小値
            ' The pick below mirrors the one after Line0 and uses the same tie rule.
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then GoTo line4
            For m = 1 To kt1
                If m = 1 Then   '最初である場合は、無条件で240以下
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                ElseIf kt3 > kt2(m, 2) Then '次に240以下である場合は
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                End If
            Next
            PointSnapping = True '20181130 点引張り中(壁端表示画面White)
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = True Then
                GoTo line4
            Else
                Exit Sub
            End If
        Else
            ' A floor value outside 1 to 3 has no back data. With 一般バックデータ表示 checked the
            ' drawing lines are searched; otherwise the click beeps.
            If Me.一般バックデータ表示ToolStripMenuItem.Checked = False Then GoTo line11
            ' Drawing-line search for an unlisted floor value, reached only with 一般バックデータ表示 on.
            GoTo line4
        End If

        '下階一般表示 2017.11.28   ●が・に対応に

line3:  If Me.一般表示ToolStripMenuItem.Checked = True Then
' The back-data branches jump here, past the 一般表示 test. With no drawing lines the scan is
' skipped and control goes to Line6, so caught candidates are still ranked and the pending lines
' still searched.
line4:      If SharedState.LineCount = 0 Then GoTo Line6
            ' CadData rows are 1-based. Column 0 holds a type code, columns 1 to 4 hold the two
            ' endpoints as in the back data, and column 8 holds the floor. Each mode below applies
            ' its own type and floor filter to both endpoints of every row.
            For i = 1 To SharedState.LineCount ' 行数
                ' When 補助線表示 is off, type-1 rows are ignored in every mode.
                If Me.補助線表示ToolStripMenuItem.Checked = False And SharedState.CadData(i, 0) = 1 Then Continue For
                For j = 1 To 2 ' 列数
                    ' Mode 0: on floor 1, types 1, 2, 21, 5 and 51 on the current floor qualify.
                    ' Any other Kaisu value outside 2 and 3 catches nothing in this mode.
                    If SharedState.WorkSentakuSyile = 0 Then   '軸と壁表示なら
                        If SharedState.Kaisu = 1 Then   '１階なら
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                              BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                              (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 51) And _
                              SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            ElseIf Me.床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True And _
                               (ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa) And _
                               (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And _
                               SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                ' Types 4, 41 and 6 are caught only while 床小屋裏床剛性入力時柱壁表示 is
                                ' checked, and only on the current floor.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        ElseIf SharedState.Kaisu = 2 Or SharedState.Kaisu = 3 Then     '２階，3階なら
                            ' On floors 2 and 3, the same five types are also caught on the floor
                            ' below, so Kaisu 3 accepts column-8 values 3 and 2.
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                             BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                             (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 51) And _
                              (SharedState.CadData(i, 8) = SharedState.Kaisu Or SharedState.CadData(i, 8) = (SharedState.Kaisu - 1)) Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            ElseIf Me.床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True And _
                               (ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa) And _
                               (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And _
                                    SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                ' Even on upper floors, types 4, 41 and 6 come from the current
                                ' floor only.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        End If
                    ElseIf SharedState.WorkSentakuSyile = 2 Then ' 壁基礎表示なら  
                        ' Mode 2 applies no type or floor filter: every endpoint inside the box is
                        ' a hit.
                        If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                          BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line7
                        End If
                    ElseIf SharedState.WorkSentakuSyile = 11 Then
                        ' Mode 11 on floor 1 with the checkbox off: types 1, 2 and 5 are accepted
                        ' from floors 1 and 2. Any other combination takes any type on the current
                        ' floor.
                        If Me.床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = False And SharedState.Kaisu = 1 Then       'のこのままで[壁のみの表示]チェックなしなら
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                  BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                                  (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) And _
                                  (SharedState.CadData(i, 8) = 1 Or SharedState.CadData(i, 8) = 2) Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        Else
                            ' Any type qualifies here, provided it is on the current floor.
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                           BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                           SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        End If
                    ElseIf SharedState.WorkSentakuSyile = 12 Or SharedState.WorkSentakuSyile = 13 Then   '配置図か見付図なら
                        If SharedState.Kaisu = 1 Then       '一階なら
                            ' Modes 12 and 13 on floor 1 add type 500 to the mode-0 list.
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                    BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                                    (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 51 Or SharedState.CadData(i, 0) = 500) And _
                                    SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        ElseIf SharedState.Kaisu = 2 Or SharedState.Kaisu = 3 Then '二階、３中３なら
                            '階下の連結も必要
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                            BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                            (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 51 Or SharedState.CadData(i, 0) = 500) And _
                                (SharedState.CadData(i, 8) = SharedState.Kaisu Or SharedState.CadData(i, 8) = (SharedState.Kaisu - 1)) Then
                                ' On floors 2 and 3, types 2, 21, 5, 51 and 500 come from the
                                ' current floor or the one below. The next two branches cover type
                                ' 1 and type 10, each on a single floor.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            ElseIf ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                            BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                            (SharedState.CadData(i, 0) = 1) And _
                                (SharedState.CadData(i, 8) = SharedState.Kaisu) Then
                                ' Type 1 is accepted only from the current floor, not from the
                                ' floor below.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            ElseIf ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                       BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                       (SharedState.CadData(i, 0) = 10) And _
                        (SharedState.CadData(i, 8) = (SharedState.Kaisu - 1)) Then
                                ' Type 10 is accepted only from the floor below. For Kaisu 2, that
                                ' means column 8 must equal 1.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        ElseIf SharedState.Kaisu = 4 Then   '小屋伏せ図なら
                            ' Kaidate 0, 1 and 2 map to floors 1, 2 and 3. Any other value leaves
                            ' kai at 0, so the next test then matches only rows whose column 8 is
                            ' 0.
                            If SharedState.Kaidate = 0 Then
                                kai = 1
                            ElseIf SharedState.Kaidate = 1 Then
                                kai = 2
                            ElseIf SharedState.Kaidate = 2 Then
                                kai = 3
                            End If

                            ' In the attic view, types 2, 21, 5, 51, 500 and 10 come from the
                            ' floor chosen by Kaidate.
                            If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                             BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                             (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 51 Or SharedState.CadData(i, 0) = 500 Or SharedState.CadData(i, 0) = 10) And _
                             SharedState.CadData(i, 8) = kai Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            ElseIf ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                       BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                       (SharedState.CadData(i, 0) = 1) And _
                        (SharedState.CadData(i, 8) = 4) Then
                                ' Type 1 lines come only from rows stored with floor 4.
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                                kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line7
                            End If
                        End If
                    Else
                        ' Every other mode takes any type, but only from the current floor.
                        If ClickX - SharedState.Gosa <= SharedState.CadData(i, j * 2 - 1) And SharedState.CadData(i, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                              BaseOffset - SharedState.Gosa <= SharedState.CadData(i, j * 2) And SharedState.CadData(i, j * 2) <= BaseOffset + SharedState.Gosa And _
                              SharedState.CadData(i, 8) = SharedState.Kaisu Then '表示中の階に／

                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.CadData(i, j * 2 - 1)
                            kt2(kt1, 1) = SharedState.CadData(i, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.CadData(i, j * 2 - 1)) ^ 2 + (BaseOffset - SharedState.CadData(i, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line7
                        End If
                    End If
                Next j
            Next i

            '配置図時点マークバック検索
            If SharedState.WorkSentakuSyile = 12 Then    ' 配置図の点描画があれば
                ' MensekiData rows are 0-based: column 0 holds the floor, and columns 1 and 2 hold
                ' the point's x and y. These hits join the same candidate table.
                If SharedState.MensekiCount <> 0 Then
                    For i = 0 To SharedState.MensekiCount - 1
                        If ClickX - SharedState.Gosa <= SharedState.MensekiData(i, 1) And SharedState.MensekiData(i, 1) <= ClickX + SharedState.Gosa And _
                                                          BaseOffset - SharedState.Gosa <= SharedState.MensekiData(i, 2) And SharedState.MensekiData(i, 2) <= BaseOffset + SharedState.Gosa And _
                                                          SharedState.MensekiData(i, 0) = SharedState.Kaisu Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SharedState.MensekiData(i, 1)
                            kt2(kt1, 1) = SharedState.MensekiData(i, 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.MensekiData(i, 1)) ^ 2 + (BaseOffset - SharedState.MensekiData(i, 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line7
                        End If
                    Next
                End If
            ElseIf SharedState.WorkSentakuSyile = 13 Then    '増孔時の点描画
                ' Each KabetyoData row carries two points, at columns 1–2 and 4–5. Because the
                ' second test is an ElseIf, the second point is considered only when the first
                ' point of that row misses, so a row yields at most one hit.
                For i = 0 To SharedState.KabetyoCount - 1
                    If ClickX - SharedState.Gosa <= SharedState.KabetyoData(i, 1) And SharedState.KabetyoData(i, 1) <= ClickX + SharedState.Gosa And _
                                                      BaseOffset - SharedState.Gosa <= SharedState.KabetyoData(i, 2) And SharedState.KabetyoData(i, 2) <= BaseOffset + SharedState.Gosa And _
                                                      SharedState.KabetyoData(i, 0) = SharedState.Kaisu Then
                        kt1 = kt1 + 1
                        kt2(kt1, 0) = SharedState.KabetyoData(i, 1)
                        kt2(kt1, 1) = SharedState.KabetyoData(i, 2)
                        kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.KabetyoData(i, 1)) ^ 2 + (BaseOffset - SharedState.KabetyoData(i, 2)) ^ 2)
                        If kt1 = 20 Then GoTo Line7
                    ElseIf ClickX - SharedState.Gosa <= SharedState.KabetyoData(i, 4) And SharedState.KabetyoData(i, 4) <= ClickX + SharedState.Gosa And _
                                                      BaseOffset - SharedState.Gosa <= SharedState.KabetyoData(i, 5) And SharedState.KabetyoData(i, 5) <= BaseOffset + SharedState.Gosa And _
                                                      SharedState.KabetyoData(i, 0) = SharedState.Kaisu Then
                        kt1 = kt1 + 1
                        kt2(kt1, 0) = SharedState.KabetyoData(i, 4)
                        kt2(kt1, 1) = SharedState.KabetyoData(i, 5)
                        kt2(kt1, 2) = Math.Sqrt((ClickX - SharedState.KabetyoData(i, 4)) ^ 2 + (BaseOffset - SharedState.KabetyoData(i, 5)) ^ 2)
                        If kt1 = 20 Then GoTo Line7
                    End If
                Next
            End If
            'no.kt2() の表示は,(i) 番号
            'kt2(i,0) の kt2( ) の後の 0 は　x座標 の意味
            'kt2(i,1) の kt2( ) の後の 1 は　y座標 の意味
            'kt2(i,2) の kt2( ) の後の 2 は　n番目の節点との距離
Line6:      If kt1 = 0 Then
                ' Nothing was caught by any earlier search, so only the pending lines remain.
                GoTo Line8
            End If
Line7:      '捕まえた数が2以上の場合の最小値
            ' Ranks every hit gathered so far, including back-data hits carried over. After
            ' setting PointSnapping, control falls out of the If and runs the pending-line search
            ' at Line8, centred on the point just picked.
            For m = 1 To kt1
                If m = 1 Then   '最初である場合は、無条件で240以下
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                ElseIf kt3 > kt2(m, 2) Then '次に240以下である場合は
                    ClickX = kt2(m, 0)
                    BaseOffset = kt2(m, 1)
                    kt3 = kt2(m, 2)
                End If
            Next
            ' kt3 now holds the winning distance, which Line10 uses as the bar that a pending-line
            ' hit must beat.
            PointSnapping = True '20181130 点引張り中(壁端表示画面White)
        Else
            ' With 一般表示 off and no back data shown, no source is searched and the click beeps.
            GoTo line11
        End If
        '従来ベースカーソル
Line8:  If _pendingLineCount <> 0 Then
            ' SavedCadData uses the CadData column layout for _pendingLineCount rows. The box is
            ' centred on the current ClickX and BaseOffset, which may already have been moved at
            ' Line7. Any new hits are appended after the existing kt2 rows.
            For m = 1 To _pendingLineCount
                For j = 1 To 2
                    ' The filters follow the drawing-line search, but without the 4, 41 and 6
                    ' branch and without separate rules for modes 11, 12 and 13. Those modes use
                    ' the current-floor rule at the end.
                    If SharedState.WorkSentakuSyile = 0 Then    '軸壁表示なら
                        If SharedState.Kaisu = 1 Then    '一階なら
                            If ClickX - SharedState.Gosa <= SavedCadData(m, j * 2 - 1) And SavedCadData(m, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                                               BaseOffset - SharedState.Gosa <= SavedCadData(m, j * 2) And SavedCadData(m, j * 2) <= BaseOffset + SharedState.Gosa And _
                                                               (SavedCadData(m, 0) = 1 Or SavedCadData(m, 0) = 2 Or SavedCadData(m, 0) = 21 Or SavedCadData(m, 0) = 5 Or SavedCadData(m, 0) = 51) And _
                                                               SavedCadData(m, 8) = SharedState.Kaisu Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SavedCadData(m, j * 2 - 1)
                                kt2(kt1, 1) = SavedCadData(m, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SavedCadData(m, j * 2 - 1)) ^ 2 + (BaseOffset - SavedCadData(m, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line10
                            End If

                        ElseIf SharedState.Kaisu = 2 Or SharedState.Kaisu = 3 Then '階上
                            ' Floors 2 and 3 also accept the floor below, as with the drawing
                            ' lines.
                            If ClickX - SharedState.Gosa <= SavedCadData(m, j * 2 - 1) And SavedCadData(m, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                                               BaseOffset - SharedState.Gosa <= SavedCadData(m, j * 2) And SavedCadData(m, j * 2) <= BaseOffset + SharedState.Gosa And _
                                                               (SavedCadData(m, 0) = 1 Or SavedCadData(m, 0) = 2 Or SavedCadData(m, 0) = 21 Or SavedCadData(m, 0) = 5 Or SavedCadData(m, 0) = 51) And _
                                                               (SavedCadData(m, 8) = SharedState.Kaisu Or SavedCadData(m, 8) = (SharedState.Kaisu - 1)) Then
                                kt1 = kt1 + 1
                                kt2(kt1, 0) = SavedCadData(m, j * 2 - 1)
                                kt2(kt1, 1) = SavedCadData(m, j * 2)
                                kt2(kt1, 2) = Math.Sqrt((ClickX - SavedCadData(m, j * 2 - 1)) ^ 2 + (BaseOffset - SavedCadData(m, j * 2)) ^ 2)
                                If kt1 = 20 Then GoTo Line10
                            End If
                        End If
                    ElseIf SharedState.WorkSentakuSyile = 2 Then  '壁基礎時
                        ' Mode 2 again accepts every endpoint inside the box.
                        If ClickX - SharedState.Gosa <= SavedCadData(m, j * 2 - 1) And SavedCadData(m, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                                               BaseOffset - SharedState.Gosa <= SavedCadData(m, j * 2) And SavedCadData(m, j * 2) <= BaseOffset + SharedState.Gosa Then
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SavedCadData(m, j * 2 - 1)
                            kt2(kt1, 1) = SavedCadData(m, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SavedCadData(m, j * 2 - 1)) ^ 2 + (BaseOffset - SavedCadData(m, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line10
                        End If
                    Else
                        ' Any type is accepted, provided it is on the current floor.
                        If ClickX - SharedState.Gosa <= SavedCadData(m, j * 2 - 1) And SavedCadData(m, j * 2 - 1) <= ClickX + SharedState.Gosa And _
                                                           BaseOffset - SharedState.Gosa <= SavedCadData(m, j * 2) And SavedCadData(m, j * 2) <= BaseOffset + SharedState.Gosa And _
                                                           SavedCadData(m, 8) = SharedState.Kaisu Then '表示中の階に／
                            kt1 = kt1 + 1
                            kt2(kt1, 0) = SavedCadData(m, j * 2 - 1)
                            kt2(kt1, 1) = SavedCadData(m, j * 2)
                            kt2(kt1, 2) = Math.Sqrt((ClickX - SavedCadData(m, j * 2 - 1)) ^ 2 + (BaseOffset - SavedCadData(m, j * 2)) ^ 2)
                            If kt1 = 20 Then GoTo Line10
                        End If
                    End If

                Next j
            Next m
        End If


        ' Both counts are zero only when no search caught anything.
        If kt1 = 0 And kt3 = 0 Then
            GoTo line11
        End If
Line10: '捕まえた数が2以上の場合の最小値
        ' Final ranking over all of kt2. If Line7 already ran, kt3 holds the smallest earlier
        ' distance, so no earlier row can beat it. Only a pending hit that is strictly nearer,
        ' measured from the point picked at Line7, replaces it. For example, with kt3 = 4, a
        ' pending hit at 3 wins and one at 5 does not.
        For m = 1 To kt1
            ' The unconditional first take happens only when nothing was picked before, which is
            ' when Line7 was skipped.
            If m = 1 And kt3 = 0 Then   '最初である場合は、無条件で240以下
                ClickX = kt2(m, 0)
                BaseOffset = kt2(m, 1)
                kt3 = kt2(m, 2)
            ElseIf kt3 > kt2(m, 2) Then '次に240以下である場合は
                ClickX = kt2(m, 0)
                BaseOffset = kt2(m, 1)
                kt3 = kt2(m, 2)
            End If
        Next
        PointSnapping = True '20181130 点引張り中(壁端表示画面White)
        ' Leaves before the beep so that a successful pick is silent.
        Exit Sub

' Every path that catches nothing lands here.
Line11: Console.Beep()
' The beep path ends here and leaves ClickX, BaseOffset and PointSnapping as they were.
Line12: '点引張り終わり
    End Sub
#End Region
End Class
End Namespace
