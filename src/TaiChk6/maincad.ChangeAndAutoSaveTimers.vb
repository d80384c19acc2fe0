' Tracks unsaved edits in the CAD form using two timers. Timer1 compares the cached values in
' SelectionValues with the current working values for the selection mode in WorkSentakuSyile. On a
' mismatch it refreshes the cache, sets HozonCHK and redraws, then copies HozonCHK into six extra
' flags. Timer2 counts ticks toward the auto-save interval and, when it is reached, sets FileChk
' to 3 and restarts the count.
Option Strict Off
Imports StructuralCalc.SharedState
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only inside the auto-save threshold block, and back to False before the tick
    ''' handler returns.
    ''' </summary>
    Dim _autoSaveSuspended As Boolean

    Private Sub CheckAndSaveChanges(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        '図形元点処理チェック
        Dim WSitumeiHyoji As String = ""
        Dim SSitumeiHyoji As String = ""

        SSitumeiHyoji = ""
        WSitumeiHyoji = ""

        ' If GentenIDOChk is set but both offsets are zero, the flag stays set and the tick falls
        ' through to the mode checks below.
        If GentenIDOChk = True Then
            If GentenIDOX <> 0 Or GentenIDOY <> 0 Then

                HozonCHK = True
                GamenSaihyoji()    '画面再表示（背景画面部のみ）
                ' Lets the redraw paint before Timer1 is stopped. Once stopped, no change tracking
                ' runs until Timer1 is enabled again; nor does it on this tick, whose cached
                ' selection values predate the move (in 床 mode a stale hit would lift the room).
                Application.DoEvents()

                GentenIDOChk = False
                Timer1.Enabled = False
                ' Leaving here skips the ExtraFlag copies at the end, so those flags catch up only
                ' on a later tick after Timer1 is enabled again.
                Exit Sub
            End If
        End If

        '法面属性変更時
        If WorkSentakuSyile = 1 Then
            If ZokuHenkoChk = True Then

                HozonCHK = True
                GamenSaihyoji()    '画面再表示（背景画面部のみ）

                ZokuHenkoChk = False

            End If

            '背景画面変更時
        ElseIf WorkSentakuSyile = 0 Then

            ' A mismatch in any one of the seven fields, such as only Situmei, resyncs all seven,
            ' so the next tick finds no change and does not redraw again.
            If SelectionValues(0) <> WWCoordX1 Or SelectionValues(1) <> WWCoordX2 Or SelectionValues(2) <> WWCoordY1 Or SelectionValues(3) <> WWCoordY2 Or _
                SelectionValues(4) <> Situmei Or SelectionValues(5) <> FloorAttribute Or SelectionValues(6) <> SitumeiHyoji Then

                SelectionValues(0) = WWCoordX1
                SelectionValues(1) = WWCoordX2
                SelectionValues(2) = WWCoordY1
                SelectionValues(3) = WWCoordY2
                SelectionValues(4) = Situmei
                SelectionValues(5) = FloorAttribute
                SelectionValues(6) = SitumeiHyoji

                HozonCHK = True

                ' Items whose CadData kind column is 1 get only the background redraw, while other
                ' kinds go through the full selection handling.
                If CadData(WWorkLine, 0) = 1 Then
                    GamenSaihyoji()    '画面再表示（背景画面部のみ）

                Else
                    Call HandleSelectionClick()       '画面再表示
                End If
            End If

            '構造物一般
        ElseIf WorkSentakuSyile = 6 Then

            If SelectionValues(0) <> WWCoordX1 Or SelectionValues(1) <> WWCoordX2 Or SelectionValues(2) <> WWCoordY1 Or SelectionValues(3) <> WWCoordY2 Or _
               SelectionValues(4) <> KoyaTakasa Then

                SelectionValues(0) = WWCoordX1
                SelectionValues(1) = WWCoordX2
                SelectionValues(2) = WWCoordY1
                SelectionValues(3) = WWCoordY2
                SelectionValues(4) = KoyaTakasa

                HozonCHK = True
                Call HandleSelectionClick()       '画面再表示

            End If

            '土留部材
        ElseIf WorkSentakuSyile = 3 Then

            ' Position is tracked only through slots 0 and 2, and a position change takes
            ' precedence. DokurituHenkoChk is cleared below in every case, so a pending flag
            ' cannot cause a second redraw.
            If SelectionValues(0) <> WWCoordX1 Or SelectionValues(2) <> WWCoordY1 Then

                SelectionValues(0) = WWCoordX1   '位置のみ
                SelectionValues(2) = WWCoordY1
                HozonCHK = True
                GamenSaihyoji()

            ElseIf TaiShindanKOHO = 2 Then
                If DokurituHenkoChk = True Then
                    HozonCHK = True
                    GamenSaihyoji()
                End If

            End If
            DokurituHenkoChk = False
            '杭一般
        ElseIf WorkSentakuSyile = 4 Then

            If SelectionValues(0) <> WWCoordX1 Or SelectionValues(1) <> WWCoordX2 Or SelectionValues(2) <> WWCoordY1 Or SelectionValues(3) <> WWCoordY2 Then

                SelectionValues(0) = WWCoordX1
                SelectionValues(1) = WWCoordX2
                SelectionValues(2) = WWCoordY1
                SelectionValues(3) = WWCoordY2

                HozonCHK = True

                GamenSaihyoji()    '画面再表示（背景画面部のみ）

            End If

            '寸法線
        ElseIf WorkSentakuSyile = 11 Then

            ' Kind 12 reads column 9 and kind 13 reads column 10; any other kind is left
            ' unchecked.
            If CadData(WWorkLine, 0) = 12 And SelectionValues(4) <> CadData(WWorkLine, 9) Then

                SelectionValues(4) = CadData(WWorkLine, 9)
                HozonCHK = True
                GamenSaihyoji()    '画面再表示（背景画面部のみ）

            ElseIf CadData(WWorkLine, 0) = 13 And SelectionValues(4) <> CadData(WWorkLine, 10) Then

                SelectionValues(4) = CadData(WWorkLine, 10)
                HozonCHK = True
                GamenSaihyoji()    '画面再表示（背景画面部のみ）

            End If

            '単管の場合
        ElseIf WorkSentakuSyile = 2 And WorkStyle = 6 Then

            ' This mode takes the value from column 18 of the SinData row instead of CadData.
            SSitumeiHyoji = SinData(SinWorkLine, 18)
            WSitumeiHyoji = SelectionValues(4)

            If WSitumeiHyoji <> SSitumeiHyoji Then

                SelectionValues(4) = SinData(SinWorkLine, 18)
                HozonCHK = True

                GamenSaihyoji()    '画面再表示（背景画面部のみ）
            End If


            '通常の建込部材
        ElseIf WorkSentakuSyile = 12 Then
            If SelectionValues(0) <> WWCoordX1 Or SelectionValues(1) <> WWCoordX2 Or SelectionValues(2) <> WWCoordY1 Or SelectionValues(3) <> WWCoordY2 Then

                SelectionValues(0) = WWCoordX1
                SelectionValues(1) = WWCoordX2
                SelectionValues(2) = WWCoordY1
                SelectionValues(3) = WWCoordY2

                HozonCHK = True
                GamenSaihyoji()    '画面再表示（背景画面部のみ）

            End If
        End If

        ' This handler only ever sets HozonCHK to True, so once a change is seen these flags stay
        ' True on every later tick.
        ExtraFlagA = HozonCHK
        ExtraFlagB = HozonCHK
        ExtraFlagC = HozonCHK
        ExtraFlagD = HozonCHK
        ExtraFlagE = HozonCHK
        ExtraFlagF = HozonCHK

    End Sub

    Private Sub OnAutoSaveTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' When PTypeChk is 1 the counter is frozen rather than reset.
        If PTypeChk = 1 Then Exit Sub

        HozonTime = HozonTime + 1

        ' For example, a JidoHozonTime of 5 triggers on the 300th counted tick.
        If HozonTime >= JidoHozonTime * 60 Then
            _autoSaveSuspended = True
            ' FileChk is set to 3 whether or not HozonCHK is set, and both branches restart the
            ' counter at 0.
            FileChk = 3
            If HozonCHK = False Then
                _autoSaveSuspended = False
                HozonTime = 0

            Else
                _autoSaveSuspended = False
                HozonTime = 0

            End If

        End If


    End Sub

    Private Sub NoOp()

    End Sub

    Private Sub DecodeStoredPassword2()

        Dim EncData As Byte()
        Dim DecData As String
        Dim Str1 As String

        Str1 = WorkPasswordA
        ' FromBase64String throws a FormatException on text that is not Base64. Because the result
        ' overwrites WorkPasswordA, a second call would decode the already decoded text.
        EncData = System.Convert.FromBase64String(Str1)
        DecData = System.Text.Encoding.UTF8.GetString(EncData)

        WorkPasswordA = DecData
    End Sub

End Class
End Namespace
