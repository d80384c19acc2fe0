Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the wall element table of the first diagnosis for floor _sectionIndex, X walls when
    ''' _isAlternate is set and Y walls otherwise: position, element code and the two strength
    ''' columns 10 and 11 of KabeSyuturyokuData.
    ''' </summary>
    Private Sub DrawWallElementTable(ByVal g As Graphics)
        ' Columns 10 and 11 fill the last two table columns, and at most 40 wall rows are drawn.
        DrawWallElementRows(g, 10, 40)
    End Sub

    ''' <summary>
    ''' The same table for the second diagnosis, with columns 20 and 21. At most 24 rows fit; the
    ''' rest follow on the Tairyoku3 pages.
    ''' </summary>
    Private Sub DrawPreciseWallElementTable(ByVal g As Graphics)
        ' Same drawing path as the first table; only the value columns and the 24-row cap differ.
        DrawWallElementRows(g, 20, 24)
    End Sub

    ''' <summary>
    ''' Draws a 181-wide boxed table starting 5 below _currentY and leaves _currentY just under its
    ''' bottom border, so later drawing continues beneath it. col picks the first of two adjacent
    ''' value columns.
    ''' </summary>
    Private Sub DrawWallElementRows(ByVal g As Graphics, ByVal col As Integer, ByVal maxRows As Integer)
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fnt As New Font(SharedState.InsatuFont, 8, FontStyle.Regular)
        Dim sf As New StringFormat
        Dim sz As SizeF
        Dim i, n As Integer
        Dim v(3) As Object
        Dim k As Integer
        ' Left offsets from PLeft of the four columns: position, element code, then the col and
        ' col+1 values.
        Dim xs() As Single = {5, 45, 85, 135}

        If _isAlternate Then n = SharedState.KabeMaisuDataX(_sectionIndex) Else n = SharedState.KabeMaisuDataY(_sectionIndex)
        ' The wall count is capped at maxRows. A count of 0 or below skips the row loop and draws
        ' only the caption band and the frame.
        If n > maxRows Then n = maxRows

        _currentY = _currentY + 5
        ' _startY keeps the table top so the side borders drawn at the end span both the caption
        ' and the rows.
        _startY = _currentY
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)
        If _isAlternate Then _currentText = Messages.XDirectionCaption() Else _currentText = Messages.YDirectionCaption()
        sz = g.MeasureString(_currentText, fnt, 5000, sf)
        ' Centres the caption across the 181 width and vertically on _currentY + 2. For example, a
        ' caption 20 wide starts at PLeft + 80.5.
        g.DrawString(_currentText, fnt, Brushes.Black, SharedState.PLeft + (181 - sz.Width) / 2, _currentY + 2 - sz.Height / 2)
        _currentY = _currentY + 4
        ' Row separators use a thinner pen than the 0.3 outer frame.
        linePen.Width = 0.1

        For i = 1 To n
            g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)
            For k = 0 To 3
                ' Clearing v on each row means a floor index that matches no Case prints zeros
                ' instead of the previous row's values.
                v(k) = 0
            Next
            Dim direction As Integer = 2
            If _isAlternate Then direction = 1
            ' Floor and direction form one key. For example, floor 2 with X walls gives 2*10+1 =
            ' 21 and reads KabeSyuturyokuData2X.
            Select Case _sectionIndex * 10 + direction
                Case 11 : v(0) = SharedState.KabeSyuturyokuData1X(i, 0) : v(1) = SharedState.KabeSyuturyokuData1X(i, 1) : v(2) = SharedState.KabeSyuturyokuData1X(i, col) : v(3) = SharedState.KabeSyuturyokuData1X(i, col + 1)
                Case 12 : v(0) = SharedState.KabeSyuturyokuData1Y(i, 0) : v(1) = SharedState.KabeSyuturyokuData1Y(i, 1) : v(2) = SharedState.KabeSyuturyokuData1Y(i, col) : v(3) = SharedState.KabeSyuturyokuData1Y(i, col + 1)
                Case 21 : v(0) = SharedState.KabeSyuturyokuData2X(i, 0) : v(1) = SharedState.KabeSyuturyokuData2X(i, 1) : v(2) = SharedState.KabeSyuturyokuData2X(i, col) : v(3) = SharedState.KabeSyuturyokuData2X(i, col + 1)
                Case 22 : v(0) = SharedState.KabeSyuturyokuData2Y(i, 0) : v(1) = SharedState.KabeSyuturyokuData2Y(i, 1) : v(2) = SharedState.KabeSyuturyokuData2Y(i, col) : v(3) = SharedState.KabeSyuturyokuData2Y(i, col + 1)
                Case 31 : v(0) = SharedState.KabeSyuturyokuData3X(i, 0) : v(1) = SharedState.KabeSyuturyokuData3X(i, 1) : v(2) = SharedState.KabeSyuturyokuData3X(i, col) : v(3) = SharedState.KabeSyuturyokuData3X(i, col + 1)
                Case 32 : v(0) = SharedState.KabeSyuturyokuData3Y(i, 0) : v(1) = SharedState.KabeSyuturyokuData3Y(i, 1) : v(2) = SharedState.KabeSyuturyokuData3Y(i, col) : v(3) = SharedState.KabeSyuturyokuData3Y(i, col + 1)
            End Select
            ' Column 0 is stored scaled by 1000, like PrintWallReport shows it.
            _currentText = Format(Val(v(0)) / 1000, Messages.ihk())
            g.DrawString(_currentText, fnt, Brushes.Black, SharedState.PLeft + xs(0), _currentY + 0.5)
            ' The element code is printed as a plain number, without the ihk format the other
            ' columns use.
            g.DrawString(CStr(Val(v(1))), fnt, Brushes.Black, SharedState.PLeft + xs(1), _currentY + 0.5)
            g.DrawString(Format(Val(v(2)), Messages.ihk()), fnt, Brushes.Black, SharedState.PLeft + xs(2), _currentY + 0.5)
            g.DrawString(Format(Val(v(3)), Messages.ihk()), fnt, Brushes.Black, SharedState.PLeft + xs(3), _currentY + 0.5)
            ' Each row is 4 units high, so 40 rows add 160 below the caption band.
            _currentY = _currentY + 4
        Next i

        ' Draws the bottom border, then the left and right borders from _startY down to the last
        ' row.
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 181, _startY, SharedState.PLeft + 181, _currentY)
    End Sub

    ''' <summary>
    ''' Draws the third evaluation sheet of the precise diagnosis: for each floor and direction the
    ''' values maincad shows on its result panel (Qw, Qd, Fs, Fep, Fef, score and judgement).
    ''' </summary>
    Private Sub DrawPreciseScoreTable(ByVal g As Graphics)
        ' Unlike the wall tables, this sheet starts at PTop + 5 rather than continuing from
        ' _currentY, and its frame is 180 wide.
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fnt As New Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        ' The first five entries double as header texts. All seven are also the suffixes of the
        ' result label names looked up below.
        Dim items() As String = {"Qw", "Qd", "Fs", "Fep", "Fef", "点", "判定"}
        Dim kai, d, k As Integer
        Dim dirName As String
        Dim found() As Control

        _currentY = SharedState.PTop + 5
        _startY = _currentY
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawString(Messages.ScoreColumn(), fnt, Brushes.Black, SharedState.PLeft + 150, _currentY + 1)
        g.DrawString(Messages.JudgeColumn(), fnt, Brushes.Black, SharedState.PLeft + 165, _currentY + 1)
        ' Headers for k from 0 to 4 sit 22 apart from PLeft + 40, matching the value columns drawn
        ' below.
        For k = 0 To 4
            g.DrawString(items(k), fnt, Brushes.Black, SharedState.PLeft + 40 + k * 22, _currentY + 1)
        Next k
        _currentY = _currentY + 6
        linePen.Width = 0.1

        ' Floors run from the top down. With Kaidate 1 the rows are floor 2 X, floor 2 Y, floor 1
        ' X and floor 1 Y, each 6 high.
        For kai = SharedState.Kaidate + 1 To 1 Step -1
            For d = 0 To 1
                g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
                If kai = 1 Then _currentText = Messages.Floor1Caption()
                If kai = 2 Then _currentText = Messages.Floor2Caption()
                If kai = 3 Then _currentText = Messages.Floor3Caption()
                If d = 0 Then dirName = "X" Else dirName = "Y"
                If d = 0 Then
                    _currentText = _currentText & " " & Messages.XDirectionCaption()
                Else
                    _currentText = _currentText & " " & Messages.YDirectionCaption()
                End If
                g.DrawString(_currentText, fnt, Brushes.Black, SharedState.PLeft + 2, _currentY + 1)
                For k = 0 To 6
                    ' Searches maincad's controls recursively for names such as Label精評2階XFs. A
                    ' missing label leaves that cell blank.
                    found = maincad.Controls.Find("Label精評" & kai & "階" & dirName & items(k), True)
                    If found.Length > 0 Then
                        If k < 5 Then
                            g.DrawString(found(0).Text, fnt, Brushes.Black, SharedState.PLeft + 40 + k * 22, _currentY + 1)
                        Else
                            ' Score and judgement sit at PLeft + 150 and PLeft + 165, aligned with
                            ' the headers drawn earlier.
                            g.DrawString(found(0).Text, fnt, Brushes.Black, SharedState.PLeft + 150 + (k - 5) * 15, _currentY + 1)
                        End If
                    End If
                Next k
                _currentY = _currentY + 6
            Next d
        Next kai

        ' Closes the frame the same way as the wall tables, with the 0.3 pen from _startY down to
        ' the last row.
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
    End Sub

End Class
End Namespace
