' Builds two list boxes of distinct coordinates from CadData rows whose column 8 equals _filterId
' and whose column 0 is 2 or 5. Each coordinate is stored in the encoded form
' coordinate*10+500000. FillStartPoints gathers both end values, from columns 2 and 4.
' FillFilteredPoints then lists the paired values of rows whose end matches _filterValue. Other
' routines set an undo state or close the application when a file's size falls outside a
' tolerance.
Imports System.IO


Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private _filterValue As Object
    ''' <summary>
    ''' Rebuilds ListBox3 from scratch. Each new value is checked against every existing item, so
    ''' the work grows with the square of the item count.
    ''' </summary>
    Private Sub FillStartPoints()

        ListBox3.Items.Clear()
        For tc = 1 To StructuralCalc.SharedState.LineCount
            If StructuralCalc.SharedState.CadData(tc, 8) = _filterId And (StructuralCalc.SharedState.CadData(tc, 0) = 2 Or StructuralCalc.SharedState.CadData(tc, 0) = 5) Then
                Dim te As Integer

                te = 0
                For zc = 0 To ListBox3.Items.Count - 1

                    ' Items hold coordinate*10+500000: 12.5 is stored as 500125 and -3.2 as
                    ' 499968. This check compares an item's text with the value encoded the same
                    ' way, so each value is listed once.
                    If ListBox3.Items(zc).ToString = (StructuralCalc.SharedState.CadData(tc, 2) * 10 + 500000).ToString Then

                        te = 1
                    End If
                Next

                If te = 0 Then
                    ListBox3.Items.Add(StructuralCalc.SharedState.CadData(tc, 2) * 10 + 500000)
                End If

                ' Column 4 goes through the same duplicate scan separately, so a row whose two
                ' ends are equal adds only one item.
                te = 0
                For zc = 0 To ListBox3.Items.Count - 1

                    If ListBox3.Items(zc).ToString = (StructuralCalc.SharedState.CadData(tc, 4) * 10 + 500000).ToString Then

                        te = 1
                    End If
                Next

                If te = 0 Then
                    ListBox3.Items.Add(StructuralCalc.SharedState.CadData(tc, 4) * 10 + 500000)
                End If


            End If
        Next
    End Sub
    ''' <summary>
    ''' _filterValue is compared with the raw column values, not the encoded list text. A match
    ''' therefore needs it to hold a decoded coordinate.
    ''' </summary>
    Private Sub FillFilteredPoints()
        ListBox4.Items.Clear()
        For tc = 1 To StructuralCalc.SharedState.LineCount
            If StructuralCalc.SharedState.CadData(tc, 8) = _filterId And (StructuralCalc.SharedState.CadData(tc, 0) = 2 Or StructuralCalc.SharedState.CadData(tc, 0) = 5) Then

                ' If column 2 matches, its partner in column 1 is listed. Only when it does not is
                ' column 4 tried with partner column 3. A row matching both ends adds only column
                ' 1.
                If _filterValue = StructuralCalc.SharedState.CadData(tc, 2) Then
                    Dim te As Integer
                    te = 0
                    For zc = 0 To ListBox4.Items.Count - 1
                        If ListBox4.Items(zc).ToString = (StructuralCalc.SharedState.CadData(tc, 1) * 10 + 500000).ToString Then

                            te = 1
                        End If
                    Next
                    If te = 0 Then
                        ListBox4.Items.Add(StructuralCalc.SharedState.CadData(tc, 1) * 10 + 500000)
                    End If

                ElseIf _filterValue = StructuralCalc.SharedState.CadData(tc, 4) Then
                    Dim te As Integer
                    te = 0
                    For zc = 0 To ListBox4.Items.Count - 1
                        If ListBox4.Items(zc).ToString = (StructuralCalc.SharedState.CadData(tc, 3) * 10 + 500000).ToString Then

                            te = 1
                        End If
                    Next
                    If te = 0 Then
                        ListBox4.Items.Add(StructuralCalc.SharedState.CadData(tc, 3) * 10 + 500000)
                    End If

                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks unsaved changes and turns on the undo menu before calling GentenIDOALL.
    ''' </summary>
    Private Sub EnableUndoAndResetOrigins()
        StructuralCalc.SharedState.HozonCHK = True

        UndoTwoMenu.Enabled = True
        StructuralCalc.SharedState.GentenIDOALL()

    End Sub

    Private Sub EmptyHandler3()

    End Sub
    Private Sub CheckFileSizeAndExit()
        Dim mym As String = Application.StartupPath() & StructuralCalc.SharedState.CbrDestination
        Dim mynewfile As New System.IO.FileInfo(mym)

        ' A missing file skips the check entirely and the application keeps running.
        If mynewfile.Exists Then
            Dim FileSize As Long = mynewfile.Length

            ' The file passes when its length is within 10 bytes of Val(WorkKeyF). For "2048",
            ' lengths 2038 to 2058 pass, and 2060 sets the flag and exits. A non-numeric WorkKeyF
            ' gives 0, so only lengths up to 10 pass.
            If Val(StructuralCalc.SharedState.WorkKeyF) + 10 >= mynewfile.Length And Val(StructuralCalc.SharedState.WorkKeyF) - 10 <= mynewfile.Length Then
            Else
                StructuralCalc.SharedState.AP終了Chk = True
                Application.Exit()
            End If
        End If

    End Sub
End Class
End Namespace
