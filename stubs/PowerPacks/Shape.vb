' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): the base of the shapes a ShapeContainer draws,
' with only the members the program calls.
Namespace Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Private _visible As Boolean = True
        Private _borderColor As Color = SystemColors.WindowText
        Friend Parent As ShapeContainer

        Public Property Name As String

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        Protected Sub Invalidate()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Friend MustOverride Sub Draw(g As Graphics)
    End Class

End Namespace
