' The constructor builds the form's controls through InitializeComponent, and Dispose releases the
' designer's component container before the base form cleans up.
Imports Microsoft.VisualBasic.PowerPacks


Namespace TaiChk6


Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form


    'Windows フォーム デザイナーで必要です。

    Dim _firstRowValues(3) As Object
    Dim _bounds(3) As Object
    Dim _labels(100) As String
    Dim _itemsThree(7), _itemsFour(7), _itemsFive(1), _itemsSix(1) As Object
    ''' <summary>
    ''' With no type given, this is an Object array of 2 by 8 cells, indexes 0 to 1 and 0 to 7,
    ''' since Visual Basic bounds are upper indexes.
    ''' </summary>
    Dim _gridCells(1, 7)
    Dim _flagFive As Boolean = False

    Dim _flagSix As Boolean = False
    Dim _itemNineteen As Object = 0
    Dim _itemsSeven(4)


    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
