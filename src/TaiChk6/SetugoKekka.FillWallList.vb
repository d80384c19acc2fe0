Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    ''' <summary>
    ''' Fills ListBox4 with the storey-height reduction rows of the shown floor. FloorDisplay 1
    ''' reads KabeTeigen2, 2 reads KabeTeigen3, and any other value reads KabeTeigen1. Each entry
    ''' joins columns 1 to 34 with Messages.Delimiter, the 34 fields that DrawReport splits. Rows
    ''' run from 1 to the count, so a count of 0 leaves the list empty after clearing.
    ''' </summary>
    Private Sub FillWallList()
        Dim i, j As Integer
        Dim kabe(,) As String
        Dim kabeCount As Integer
        Dim strLi As String

        Select Case SharedState.FloorDisplay
            Case 1
                kabe = SharedState.KabeTeigen2
                kabeCount = SharedState.KabeTeigen2Count
            Case 2
                kabe = SharedState.KabeTeigen3
                kabeCount = SharedState.KabeTeigen3Count
            Case Else
                kabe = SharedState.KabeTeigen1
                kabeCount = SharedState.KabeTeigen1Count
        End Select

        ListBox4.Items.Clear()
        For i = 1 To kabeCount
            strLi = kabe(i, 1)
            For j = 2 To 34
                strLi = strLi & Messages.Delimiter & kabe(i, j)
            Next j
            ListBox4.Items.Add(strLi)
        Next i

    End Sub

End Class
End Namespace
