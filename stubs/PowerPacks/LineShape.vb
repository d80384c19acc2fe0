' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): a line from (X1, Y1) to (X2, Y2),
' drawn by its ShapeContainer while Visible.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Class LineShape
        Inherits Shape
        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(value As Integer)
                _x1 = value
                Invalidate()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(value As Integer)
                _y1 = value
                Invalidate()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(value As Integer)
                _x2 = value
                Invalidate()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(value As Integer)
                _y2 = value
                Invalidate()
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics)
            ' Always draws a one-pixel solid line in BorderColor; a PowerPacks LineShape also
            ' draws with its BorderWidth and BorderStyle, which this stub does not have.
            Using p As New Pen(BorderColor)
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub
    End Class

End Namespace
