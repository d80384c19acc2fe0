' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): an ellipse in the rectangle Location/Size,
' filled with BackColor when BackStyle is Opaque, drawn by its ShapeContainer while Visible.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Class OvalShape
        Inherits Shape
        Private _location As Point
        Private _size As Size
        Private _backStyle As BackStyle = BackStyle.Transparent
        Private _backColor As Color = SystemColors.Control

        ''' <summary>
        ''' FillColor and FillGradientColor are only stored here and never painted, unlike
        ''' PowerPacks, where an OvalShape paints them according to its FillStyle and
        ''' FillGradientStyle.
        ''' </summary>
        Public Property FillColor As Color = Color.Black
        Public Property FillGradientColor As Color = Color.LightGray

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value
                Invalidate()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                Invalidate()
            End Set
        End Property

        Public Property BackStyle As BackStyle
            Get
                Return _backStyle
            End Get
            Set(value As BackStyle)
                _backStyle = value
                Invalidate()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Invalidate()
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics)
            Dim r As New Rectangle(_location.X, _location.Y, _size.Width - 1, _size.Height - 1)
            If _backStyle = BackStyle.Opaque Then
                Using b As New SolidBrush(_backColor)
                    g.FillEllipse(b, r)
                End Using
            End If
            Using p As New Pen(BorderColor)
                g.DrawEllipse(p, r)
            End Using
        End Sub
    End Class

End Namespace
