' Runs when any of the three preview buttons is clicked. It reads a numeric selector from the
' clicked button and checks the axis-frame and print-item choices. It then applies the chosen
' printer, paper size, paper source, copy count and margins to three print documents. Finally it
' opens the preview dialog with either the portrait document or the landscape A3 document. Axis
' choices are stored in SharedState (YTori, XTori, NTori) and in the form's fields, and the
' preview toolbar's print button is disabled and hidden at three separate points. A selector of 0
' does all the setup and then closes the form, 2 does the setup without opening a preview, and
' anything above 3 skips straight to the exit.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

#Region "Event Handlers"

    ''' <summary>
    ''' One handler serves all three buttons and tells them apart only by the value that CallByName
    ''' reads from the sender, using the member name that Messages.TagMemberName() supplies; that
    ''' value is read again at each branch rather than being cached.
    ''' </summary>
    Private Sub HandlePrintRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonプレビュー.Click, Buttonプレビュー床.Click, ButtonプレビューＡ３.Click

        ' The variable i is both a loop index and, after each search loop, the test for whether
        ' anything was found, because it only passes the loop's upper bound when no Exit For ran.
        Dim i As Integer
        Dim myText As String = Trim(Comboプリンター.Text)
        Dim kyusisub As String = Combo給紙.Text
        Dim MyPaperSize As PaperSize

        ' The tool strip is looked up by name inside the preview dialog's controls; if it is not
        ' found, every step that hides the print button is skipped.
        Dim myToolStrip As ToolStrip = TryCast(PrintPreviewDialog1.Controls.Item(Messages.PreviewToolStripName()), ToolStrip)

        If myToolStrip IsNot Nothing Then
            myToolStrip.Items.Item(Messages.PrintButtonKey()).Enabled = False
            myToolStrip.Items.Item(Messages.PrintButtonKey()).Visible = False
        End If

        ' Up to the On Error Resume Next inside the selector test, any runtime error jumps to
        ' errhendl and shows the generic print error.
        On Error GoTo errhendl

        ' These defaults are set before any axis choice is made; they are copied back into
        ' SharedState.YTori and XTori further down, so an axis direction left unchecked ends up as
        ' 0.
        _defaultPrintValue = 0
        _defaultPreviewValue = 0
        _pageNumber = 1

        SharedState.SetugoKekkaKeisanCHK = False

        ' Only selectors 0 and 1 clear the sheet count table (indexes 0 to 30); selectors 2 and 3
        ' keep the counts from an earlier run.
        If CallByName(sender, Messages.TagMemberName(), CallType.Get) <= 1 Then
            For i = 0 To 30
                _sheetCounts(i) = 0
            Next
        End If

        ' Selectors above 3 skip the whole setup block and reach Exit Sub without doing anything.
        If CallByName(sender, Messages.TagMemberName(), CallType.Get) <= 3 Then

            ' This replaces the errhendl handler, so from here on any failing statement is skipped
            ' and execution continues with the next one, and errhendl never sees those errors.
            On Error Resume Next

            ' Axis-frame choices are only read when the Check直下率 option is off; with it on, the
            ' later code uses its own section settings.
            If Check直下率.Checked = False Then

                If Check軸組Ｘ方向.Checked = True Then

                    If Text軸組Ｘ方向Ｙ名.Text = "" Then

                        ' Picks the smallest non-zero column-9 value among rows with 2 in column 0
                        ' and 2 in column 7. Zero means nothing found yet, so the first match seeds
                        ' it and a zero value never lowers it; for example, matches 3, 0, 1 give 1.
                        SharedState.YTori = 0
                        ' Loops over rows 1 to SinCount, so row 0 of SinData is never looked at.
                        For i = 1 To SharedState.SinCount
                            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                                If SharedState.YTori = 0 Then
                                    SharedState.YTori = SharedState.SinData(i, 9)
                                ElseIf SharedState.YTori > SharedState.SinData(i, 9) AndAlso SharedState.SinData(i, 9) <> 0 Then
                                    SharedState.YTori = SharedState.SinData(i, 9)
                                End If
                            End If
                        Next i

                        ' If no matching row has a non-zero column-9 value, YTori stays 0 and the
                        ' print default also stays 0.
                        If SharedState.YTori > 0 Then
                            _defaultPrintValue = SharedState.YTori
                            _isColor = True
                            BatchIndex = 0
                            _isCollated = False
                        End If

                        'ｘ軸(Ｄ)名の指定があれば処理
                    Else
                        ' Names longer than two characters are rejected before they are parsed;
                        ' for example, "12" is accepted and "123" is not.
                        If Len(Text軸組Ｘ方向Ｙ名.Text) > 2 Then
                            MessageBox.Show(Messages.AxisNameTooLongMessage(), Messages.InputRequiredTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If
                        ' Val reads the leading number, so "3" gives 3, and text that does not
                        ' start with a digit gives 0.
                        _axisValue = Val(Text軸組Ｘ方向Ｙ名.Text)

                        For i = 1 To SharedState.SinCount
                            _currentText = CStr(SharedState.SinData(i, 9))
                            ' The column-9 value is turned into text and compared with the parsed
                            ' number; under Option Strict Off the text is converted back to a
                            ' number, so "3" matches 3. Every condition is evaluated because And
                            ' does not short-circuit.
                            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 And _currentText = _axisValue Then
                                SharedState.YTori = _axisValue
                                _defaultPrintValue = _axisValue
                                _isColor = True
                                BatchIndex = 0
                                _isCollated = False
                                Exit For
                            End If
                        Next i
                        ' When a match triggers Exit For, i stays at that row; otherwise i
                        ' finishes at SinCount + 1, or at 1 when SinCount is 0, and this message
                        ' is shown before the method exits.
                        If i > SharedState.SinCount Then
                            MessageBox.Show(CStr(Messages.XAxisNotFoundPrefix() & _axisValue & Messages.AxisNotFoundMiddle() _
                                & Messages.AxisNotFoundLine() & "" & Messages.AxisNotFoundLine() _
                                & Messages.AxisNotFoundSuffix()), Messages.InputRequiredTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If

                    End If

                End If

                If Check軸組Ｙ方向.Checked = True Then

                    If Text軸組Ｙ方向Ｘ名.Text = "" Then

                        ' Mirrors the X-direction search for rows with 1 in column 0 and 2 in
                        ' column 7. The smallest non-zero column-9 value becomes XTori, so matches
                        ' of 4, 2 and 0 give 2.
                        SharedState.XTori = 0
                        For i = 1 To SharedState.SinCount
                            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                                If SharedState.XTori = 0 Then
                                    SharedState.XTori = SharedState.SinData(i, 9)
                                ElseIf SharedState.XTori > SharedState.SinData(i, 9) AndAlso SharedState.SinData(i, 9) <> 0 Then
                                    SharedState.XTori = SharedState.SinData(i, 9)
                                End If
                            End If
                        Next i

                        ' This branch stores the value in _defaultPreviewValue, and unlike the X
                        ' branch it does not set _isColor.
                        If SharedState.XTori > 0 Then
                            _defaultPreviewValue = SharedState.XTori
                            BatchIndex = 0
                            _isCollated = False
                        End If

                        '通芯名の指定があれば
                    Else
                        If Len(Text軸組Ｙ方向Ｘ名.Text) > 2 Then
                            MessageBox.Show(Messages.AxisNameTooLongMessage(), Messages.InputRequiredTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If

                        ' Parses the name the same way as the X direction, and stops the search at
                        ' the first row that matches.
                        _axisValue = Val(Text軸組Ｙ方向Ｘ名.Text)
                        For i = 1 To SharedState.SinCount
                            _currentText = CStr(SharedState.SinData(i, 9))
                            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 And _currentText = _axisValue Then
                                SharedState.XTori = _axisValue
                                _defaultPreviewValue = _axisValue
                                BatchIndex = 0
                                _isCollated = False
                                Exit For
                            End If
                        Next i
                        If i > SharedState.SinCount Then
                            MessageBox.Show(CStr(Messages.YAxisNotFoundPrefix() & _axisValue & Messages.AxisNotFoundMiddle() _
                                & Messages.AxisNotFoundLine() & "" & Messages.AxisNotFoundLine() _
                                & Messages.AxisNotFoundSuffix()), Messages.InputRequiredTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If

                    End If

                End If
                '斜め軸名の指定があれば処理
                If Check軸組斜め方向.Checked = True Then
                    ' An empty diagonal name is accepted without changes, and NTori is later reset
                    ' to 1 in that case.
                    If Text軸組斜め軸.Text = "" Then
                    Else
                        If Len(Text軸組斜め軸.Text) > 2 Then
                            MessageBox.Show(Messages.AxisNameTooLongMessage(), Messages.InputRequiredTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                            Exit Sub
                        End If
                        _axisValue = Val(Text軸組斜め軸.Text)
                        ' A diagonal axis is a 1-based index rather than a looked-up value: with
                        ' NanameSinCount 4, an input of 4 is accepted, while 0 or 5 shows the
                        ' message.
                        If _axisValue > 0 And _axisValue <= SharedState.NanameSinCount Then
                            SharedState.NTori = _axisValue
                            BatchIndex = 0
                            _isCollated = False
                        Else
                            MsgBox(Messages.DiagonalAxisNotFoundPrefix() & _axisValue & Messages.AxisNotFoundMiddle() _
                                & Messages.DiagonalAxisNotFoundLine() & Messages.DiagonalAxisNotFoundLine() _
                                & Messages.AxisNotFoundSuffix(), MsgBoxStyle.Information, Messages.InputRequiredTitle())
                            Exit Sub
                        End If
                    End If
                End If

                If Check縮小印刷.Checked = True Then
                    _cachedFeedSetting = 1
                Else
                    _cachedFeedSetting = 0
                End If

                ' With shrink printing on and at least one axis direction checked, the user must
                ' confirm. Button2 (No) is the default, so pressing Enter cancels the preview.
                If _cachedFeedSetting = 1 Then

                    If Check軸組Ｘ方向.Checked = True Or Check軸組Ｙ方向.Checked = True Or Check軸組斜め方向.Checked = True Then
                        If MessageBox.Show(Messages.ShrinkPrintConfirmMessage(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Sub
                        End If
                    End If

                End If

                ' _versionPrefix takes the date and time when DATEinsatu is 0 and the date alone
                ' otherwise; it is cleared when date printing is off.
                If SharedState.DATEinsatuCHK = 1 Then

                    If SharedState.DATEinsatu = 0 Then
                        _versionPrefix = Now
                    Else
                        _versionPrefix = Today
                    End If

                Else

                    _versionPrefix = ""

                End If

            End If

            ' This hide step runs again here for selectors below 4; it is repeated once more right
            ' before the preview is chosen.
            If myToolStrip IsNot Nothing Then
                myToolStrip.Items.Item(Messages.PrintButtonKey()).Enabled = False
                myToolStrip.Items.Item(Messages.PrintButtonKey()).Visible = False
            End If

            ' The printer and paper-source text are read again, so they reflect the combo boxes at
            ' this point.
            myText = Trim(Comboプリンター.Text)
            kyusisub = Combo給紙.Text

            _layoutMode = 1

            _hasTitle = False
            ' An empty printer name ends the run here, before any print document is changed.
            If myText = "" Then
                MessageBox.Show(Messages.NoPrinterMessage(), Messages.PrinterErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The typed name only has to appear somewhere inside a listed printer name, so a
            ' partial name such as a shared prefix matches the first entry that contains it.
            For i = 0 To Comboプリンター.Items.Count - 1
                If InStr(Comboプリンター.Items.Item(i).ToString, myText) > 0 Then
                    Exit For
                End If
            Next i
            If i > Comboプリンター.Items.Count - 1 Then
                MessageBox.Show(Messages.PrinterNotFoundMessage(), Messages.PrinterErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' A paper source is only applied when the option is on and a source is named. The loop
            ' looks for the combo's SelectedIndex, so if nothing is selected (index -1) it reports
            ' the source as not found.
            If (Check給紙方法.Checked = True) And (kyusisub <> "") Then
                For i = 0 To Combo給紙.Items.Count - 1
                    If i = Combo給紙.SelectedIndex Then
                        給紙SUBList.SelectedIndex = i
                        Exit For
                    End If
                Next i
                If i > Combo給紙.Items.Count - 1 Then
                    MessageBox.Show(Messages.PaperSourceNotFoundMessage(), Messages.PrinterErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            ' All three documents point at the same printer before paper sizes are read, so the
            ' size list comes from the chosen printer.
            PrintDocument1.PrinterSettings.PrinterName = myText
            PrintDocument2.PrinterSettings.PrinterName = myText
            PrintDocument3.PrinterSettings.PrinterName = myText
            用紙選択List.Items.Clear()
            ' The paper-size list is rebuilt from PrintDocument1 on every run, which drops any
            ' earlier selection.
            For Each MyPaperSize In PrintDocument1.PrinterSettings.PaperSizes
                用紙選択List.Items.Add(MyPaperSize)
            Next

            For i = 0 To 用紙選択List.Items.Count - 1
                ' Selects the first size whose name contains the A4 name; if none does, the list
                ' keeps no selection.
                If InStr(用紙選択List.Items.Item(i).ToString, Messages.PaperSizeA4Name()) > 0 Then
                    用紙選択List.SelectedIndex = i
                    Exit For
                End If
            Next i

            _leftOffset = 0
            _topOffset = 0

            ' PrintableArea is measured in hundredths of an inch, and multiplying by 0.254 gives
            ' whole millimetres; for example, an X of 16.7 gives 4.24, which rounds to 4 mm.
            _leftOffset = CInt(Math.Round(PrintDocument1.DefaultPageSettings.PrintableArea.X * 0.254, 0))
            _topOffset = CInt(Math.Round(PrintDocument1.DefaultPageSettings.PrintableArea.Y * 0.254, 0))
            _canvasWidth = CInt(Math.Round(PrintDocument1.DefaultPageSettings.PrintableArea.Width * 0.254, 0))
            _canvasHeight = CInt(Math.Round(PrintDocument1.DefaultPageSettings.PrintableArea.Height * 0.254, 0))

            ' With offset correction on, the measured margins are replaced by fixed A4 values.
            ' Printers whose names contain either listed name get the full 210 by 297 mm page. All
            ' others get 5 mm margins and a 200 by 287 mm area, which is 210 and 297 less 10.
            If Checkズレ修正.Checked = True Then
                If InStr(myText, Messages.NoOffsetPrinterName1()) > 0 Or InStr(myText, Messages.NoOffsetPrinterName2()) > 0 Then
                    _leftOffset = 0
                    _topOffset = 0
                    _canvasWidth = 210
                    _canvasHeight = 297
                Else
                    _leftOffset = 5
                    _topOffset = 5
                    _canvasWidth = 200
                    _canvasHeight = 287
                End If
            End If

            ' A copy count below 1, blank text included, is replaced with the default text.
            ' _copyCount is then read back from the text, so the default text sets the final
            ' number.
            If Val(Text印刷部数.Text) < 1 Then
                Text印刷部数.Text = Messages.DefaultCopiesText()
                _copyCount = 1
            End If
            _copyCount = Val(Text印刷部数.Text)
            PrintDocument1.PrinterSettings.Copies = _copyCount
            PrintDocument2.PrinterSettings.Copies = _copyCount
            PrintDocument3.PrinterSettings.Copies = _copyCount
            ' The same paper size object goes to all three documents; the A3 paths below replace
            ' it on PrintDocument3 only.
            PrintDocument1.DefaultPageSettings.PaperSize = 用紙選択List.SelectedItem
            PrintDocument2.DefaultPageSettings.PaperSize = 用紙選択List.SelectedItem
            PrintDocument3.DefaultPageSettings.PaperSize = 用紙選択List.SelectedItem

            ' PrintDocument1 is portrait, while documents 2 and 3 are landscape.
            PrintDocument1.DefaultPageSettings.Landscape = False
            PrintDocument2.DefaultPageSettings.Landscape = True
            PrintDocument3.DefaultPageSettings.Landscape = True

            If (Check給紙方法.Checked = True) And (kyusisub <> "") Then
                PrintDocument1.DefaultPageSettings.PaperSource = 給紙SUBList.SelectedItem
                PrintDocument2.DefaultPageSettings.PaperSource = 給紙SUBList.SelectedItem
                PrintDocument3.DefaultPageSettings.PaperSource = 給紙SUBList.SelectedItem
            End If

            SetugoCalcDone = False

            If SharedState.KabeSujiHoseiChk = True Then
                ' The wall-reduction list is refilled only when the wall correction flag in
                ' SharedState is set.
                Call FillWallTeigenList()
            End If

            ' The position fields go back to their starting values so each preview starts from the
            ' beginning; the A3 paths then change _sheetKind and _sectionIndex.
            _isPrinting = False
            ColumnIndex = 1
            _sheetKind = 1
            PartIndex = 1
            SubStepIndex = 1
            _sectionIndex = 1
            ResetMarker = 1

            SharedState.FloorPartitionDirection = 1
            ' NTori keeps the diagonal axis chosen above only when Check直下率 is off, the diagonal
            ' option is on and a name was typed; in every other case it is reset to 1.
            If Check直下率.Checked = True Or Check軸組斜め方向.Checked = False Or Text軸組斜め軸.Text = "" Then
                SharedState.NTori = 1
            End If

            ' Copies back the axis defaults found earlier. This overwrites the SharedState values
            ' the search loops set, so an unchecked direction comes out as 0.
            SharedState.YTori = _defaultPrintValue
            SharedState.XTori = _defaultPreviewValue

            _pageCounter = 0

            _isReady = False

            If myToolStrip IsNot Nothing Then
                myToolStrip.Items.Item(Messages.PrintButtonKey()).Enabled = False
                myToolStrip.Items.Item(Messages.PrintButtonKey()).Visible = False
            End If

            ' Selector 1 previews the portrait PrintDocument1.
            If CallByName(sender, Messages.TagMemberName(), CallType.Get) = 1 Then
                If Check直下率.Checked = True Then
                    ' With Check直下率 on, section 2 is used and the document is named after
                    ' SharedState.Komoku(0) instead of the report title.
                    _sectionIndex = 2

                    PrintPreviewDialog1.PrintPreviewControl.StartPage = 0

                    _layoutMode = 1

                    PrintPreviewDialog1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    PrintDocument1.DefaultPageSettings.Landscape = False

                    PrintDocument1.DocumentName = CStr(SharedState.Komoku(0))

                    PrintPreviewDialog1.Document = PrintDocument1

                    PrintPreviewDialog1.UseAntiAlias = True

                    PrintPreviewDialog1.ShowDialog()

                Else

                    ' Stops when none of the listed report items is checked. Check平面図Ａ３ and
                    ' Check平面図金物 are not part of this test.
                    If (Check表紙.Checked = False) And (Check総合評価.Checked = False) And
                       (Check建物概要調査.Checked = False) And (Check聞取調査.Checked = False) And
                       (Check伝統老朽度.Checked = False) And (Check平面図.Checked = False) And (Check水平構面.Checked = False) And
                       (Check建物概要.Checked = False) And (Check壁仕様一覧.Checked = False) And (Check床面積.Checked = False) And
                       (Check耐力要素.Checked = False) And (Check劣化度低減.Checked = False) And (Check必要保有耐力.Checked = False) And
                       (Check注意事項.Checked = False) And (Check軸組Ｘ方向.Checked = False) And (Check軸組Ｙ方向.Checked = False) And
                       (Check軸組斜め方向.Checked = False) And
                       (CheckＮ値一覧.Checked = False) And (Check補足説明.Checked = False) Then
                        MessageBox.Show(Messages.NoItemsSelectedMessage(), Messages.PrintNotSpecifiedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    End If

                    ' Once the check above has passed, this only applies when Check平面図 and
                    ' Check平面図Ａ３ are the only items checked, and it shows a separate message.
                    If (Check平面図Ａ３.Checked = True) And
                       (Check表紙.Checked = False) And (Check総合評価.Checked = False) And
                       (Check建物概要調査.Checked = False) And (Check聞取調査.Checked = False) And
                       (Check伝統老朽度.Checked = False) And (Check水平構面.Checked = False) And
                       (Check建物概要.Checked = False) And (Check壁仕様一覧.Checked = False) And (Check床面積.Checked = False) And
                       (Check耐力要素.Checked = False) And (Check劣化度低減.Checked = False) And (Check必要保有耐力.Checked = False) And
                       (Check注意事項.Checked = False) And (Check軸組Ｘ方向.Checked = False) And (Check軸組Ｙ方向.Checked = False) And
                       (Check軸組斜め方向.Checked = False) And
                       (CheckＮ値一覧.Checked = False) And (Check補足説明.Checked = False) Then
                        MessageBox.Show(Messages.NoItemsWithPlanA3Message(), Messages.PrintNotSpecifiedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    End If
                    PrintPreviewDialog1.PrintPreviewControl.StartPage = 0

                    _layoutMode = 1

                    PrintPreviewDialog1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    PrintDocument1.DefaultPageSettings.Landscape = False

                    PrintDocument1.DocumentName = CStr(SharedState.EhimeSyosiki(3) & Messages.DocumentNameSuffix())

                    PrintPreviewDialog1.Document = PrintDocument1

                    PrintPreviewDialog1.UseAntiAlias = True

                    PrintPreviewDialog1.ShowInTaskbar = True

                    PrintPreviewDialog1.ShowDialog()
                End If

            ElseIf CallByName(sender, Messages.TagMemberName(), CallType.Get) = 2 Then
                GoTo CheckClose
            ElseIf CallByName(sender, Messages.TagMemberName(), CallType.Get) = 3 Then

                If Check直下率.Checked = True Then
                    ColumnIndex = 1
                    PartIndex = 1
                    SubStepIndex = 1
                    _sectionIndex = 2
                    ResetMarker = 1
                    SharedState.FloorPartitionDirection = 1
                    _sheetKind = 31

                    ' If no paper size name contains the A3 name, the run stops; the A4 settings
                    ' made above stay on documents 1 and 2.
                    For i = 0 To 用紙選択List.Items.Count - 1
                        If InStr(用紙選択List.Items.Item(i).ToString, Messages.PaperSizeA3Name()) > 0 Then
                            用紙選択List.SelectedIndex = i
                            Exit For
                        End If
                    Next i
                    If i > 用紙選択List.Items.Count - 1 Then
                        MessageBox.Show(Messages.A3NotFoundMessage(), Messages.PrintNotSpecifiedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
                    ' The A3 paths set _layoutMode to 1.4, while the portrait path uses 1.
                    _layoutMode = 1.4

                    PrintDocument3.DefaultPageSettings.PaperSize = 用紙選択List.SelectedItem
                    PrintDocument3.DefaultPageSettings.Landscape = True

                    _leftOffset = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.X * 0.254, 0))
                    _topOffset = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Y * 0.254, 0))

                    ' The width comes from the printable area's height and the height from its
                    ' width, so the canvas is laid out landscape.
                    _canvasWidth = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Height * 0.254, 0))
                    _canvasHeight = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Width * 0.254, 0))

                    ' Fixed A3 values follow the same rule as the A4 ones: 420 by 297 mm for the
                    ' named printers, and 410 by 287 mm with 5 mm margins for all others.
                    If Checkズレ修正.Checked = True Then
                        If InStr(myText, Messages.NoOffsetPrinterName1()) > 0 Or InStr(myText, Messages.NoOffsetPrinterName2()) > 0 Then
                            _leftOffset = 0
                            _topOffset = 0
                            _canvasWidth = 420
                            _canvasHeight = 297
                        Else
                            _leftOffset = 5
                            _topOffset = 5
                            _canvasWidth = 410
                            _canvasHeight = 287
                        End If
                    End If

                    PrintPreviewDialog1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    PrintDocument3.DocumentName = CStr(SharedState.Komoku(0))
                    PrintPreviewDialog1.Document = PrintDocument3
                    PrintPreviewDialog1.UseAntiAlias = True
                    PrintPreviewDialog1.ShowDialog()

                Else

                    ' Without Check直下率, the A3 preview needs either the floor plan, or both the
                    ' N-value list and the plan fittings option; for example, the N-value list
                    ' alone is rejected.
                    If (Check平面図.Checked = False) And ((CheckＮ値一覧.Checked = False) Or ((CheckＮ値一覧.Checked = True) And (Check平面図金物.Checked = False))) Then
                        MessageBox.Show(Messages.NoItemsSelectedMessage(), Messages.PrintNotSpecifiedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    End If

                    ColumnIndex = 1
                    _sheetKind = 31
                    _sectionIndex = 1

                    For i = 0 To 用紙選択List.Items.Count - 1
                        If InStr(用紙選択List.Items.Item(i).ToString, Messages.PaperSizeA3Name()) > 0 Then
                            用紙選択List.SelectedIndex = i
                            Exit For
                        End If
                    Next i
                    If i > 用紙選択List.Items.Count - 1 Then
                        MessageBox.Show(Messages.A3NotFoundMessage(), Messages.PrintNotSpecifiedTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    PrintPreviewDialog1.PrintPreviewControl.StartPage = 0
                    _layoutMode = 1.4

                    PrintDocument3.DefaultPageSettings.PaperSize = 用紙選択List.SelectedItem
                    PrintDocument3.DefaultPageSettings.Landscape = True

                    _leftOffset = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.X * 0.254, 0))
                    _topOffset = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Y * 0.254, 0))

                    _canvasWidth = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Height * 0.254, 0))
                    _canvasHeight = CInt(Math.Round(PrintDocument3.DefaultPageSettings.PrintableArea.Width * 0.254, 0))

                    If Checkズレ修正.Checked = True Then
                        If InStr(myText, Messages.NoOffsetPrinterName1()) > 0 Or InStr(myText, Messages.NoOffsetPrinterName2()) > 0 Then
                            _leftOffset = 0
                            _topOffset = 0
                            _canvasWidth = 420
                            _canvasHeight = 297
                        Else
                            _leftOffset = 5
                            _topOffset = 5
                            _canvasWidth = 410
                            _canvasHeight = 287
                        End If
                    End If

                    PrintPreviewDialog1.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    PrintDocument3.DocumentName = CStr(SharedState.EhimeSyosiki(3) & Messages.DocumentNameSuffix())
                    PrintPreviewDialog1.Document = PrintDocument3
                    PrintPreviewDialog1.UseAntiAlias = True
                    PrintPreviewDialog1.ShowInTaskbar = True
                    PrintPreviewDialog1.ShowDialog()
                End If

            End If
' Selectors 1 and 3 also pass through here after their preview dialog closes, and only selector 0
' closes the form.
CheckClose:
            If CallByName(sender, Messages.TagMemberName(), CallType.Get) = 0 Then
                Me.Close()
                Exit Sub
            End If
        End If

        Exit Sub
' Only errors raised before the On Error Resume Next point arrive here, such as a failure while
' reading the selector from the sender.
errhendl:
        MessageBox.Show(Messages.PrintErrorMessage(), Messages.PrinterErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
    End Sub
#End Region

End Class
End Namespace
