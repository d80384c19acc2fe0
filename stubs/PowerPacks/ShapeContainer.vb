' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): the control that holds the shapes
' in its Shapes collection and paints the visible ones.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        ' The shapes lie under the parent's other controls. Mono can leave their windows stacked
        ' in reverse, this one above most, so once all are made each is raised back over it in order.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            BeginInvoke(New MethodInvoker(AddressOf Restack))
        End Sub

        Private Sub Restack()
            If IsDisposed OrElse Parent Is Nothing Then Return
            Dim others As New List(Of Control)
            For Each c As Control In Parent.Controls
                If c IsNot Me Then others.Add(c)
            Next
            BringToFront()
            For i As Integer = others.Count - 1 To 0 Step -1
                others(i).BringToFront()
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            _owner.Invalidate()
        End Sub
    End Class

End Namespace
