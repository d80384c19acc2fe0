Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    ' Values from the comments beside the tests in AttributeEditForm.ReferenceAndMaterialHandlers.vb.
    Private Enum TypeKijunten
        ''' <summary>
        ''' Nine reference points: 0 is the centre, 1 and 2 are the upper and lower middles, 3 and 4
        ''' are the side middles, and 5 to 8 are the corners.
        ''' </summary>
        CenterCenter = 0
        CenterUpper = 1
        CenterDown = 2
        LeftCenter = 3
        RightCenter = 4
        RightUpper = 5
        RightDown = 6
        LeftDown = 7
        LeftUpper = 8
    End Enum

    Private Enum TypeDroopDirection
        Left = 0
        Right = 1
        Up = 2
        Down = 3
        ''' <summary>
        ''' Central comes after the four directions, so values 0 to 3 always name a direction.
        ''' </summary>
        Central = 4
    End Enum

    Private Enum TypeFormView
        FormHohoX = 0
        FormHohoY = 1
    End Enum

    ' The stair input (SutiNyurokuData) is drawn in work style 35.
    Private Enum TypeWorkStyle
        StairView = 35
    End Enum

    ''' <summary>
    ''' Each of these keys returns its own name as text, so a key and its function name always
    ''' match.
    ''' </summary>
    Private Function komonji() As String
        Return "komonji"
    End Function

    Private Function kome16() As String
        Return "kome16"
    End Function

    Private Function kome21() As String
        Return "kome21"
    End Function

    Private Function kome28() As String
        Return "kome28"
    End Function

    Private Function kome29() As String
        Return "kome29"
    End Function

    Private Function kome30() As String
        Return "kome30"
    End Function

    Private Function kome31() As String
        Return "kome31"
    End Function

    Private Function kome32() As String
        Return "kome32"
    End Function

    Private Function kome33() As String
        Return "kome33"
    End Function

    Private Function kome34() As String
        Return "kome34"
    End Function

    ' Owner-draw for the room-name list: each entry's text in the item's bounds.
    Private Sub Combo部屋名_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        ' WinForms passes an index of -1 when there is no item to paint, so only the background
        ' and the focus outline are drawn.
        If e.Index > -1 Then
            ' The brush takes e.ForeColor, so a selected item gets the selected text colour, and
            ' Using disposes it after each item.
            Using textBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(Combo部屋名.Items(e.Index).ToString(), e.Font, textBrush, e.Bounds.X, e.Bounds.Y)
            End Using
        End If
        e.DrawFocusRectangle()
    End Sub

End Class
End Namespace
