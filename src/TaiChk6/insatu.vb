' Declares the printing-options form as a partial Windows Forms class: the check boxes, list box,
' group box and tool tip used to choose pages and drawing options, plus the private fields that
' hold print and layout state. The constructor runs InitializeComponent, and Dispose releases the
' component container before handing off to the base form. All state below is private to the form
' instance, so every open form keeps its own selections, counters and buffers.
Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls with Handles clauses; reassigning a field
    ''' moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Check平面劣化 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面接合 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面基礎 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Check壁仕様一覧 As System.Windows.Forms.CheckBox
    Friend WithEvents Check建物概要 As System.Windows.Forms.CheckBox
    Friend WithEvents Check水平構面 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面図 As System.Windows.Forms.CheckBox
    Friend WithEvents Check全頁選択 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Check室名表示 As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents Check接合 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Check直下率 As System.Windows.Forms.CheckBox
    Friend WithEvents Checkズレ修正 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面壁高さ As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面外内壁高 As System.Windows.Forms.CheckBox
    Friend WithEvents Check面積壁長ライン図 As System.Windows.Forms.CheckBox

    '
    '印刷関連
    '
    Dim _printIndex As Integer = 0
    ''' <summary>
    ''' Starts at zero and stays zero until some code assigns a real factor.
    ''' </summary>
    Dim _scaleFactor As Single = 0
    Dim _isPrinting As Boolean
    Dim _startPage As Integer = 0
    Dim _endPage As Integer = 0
    ''' <summary>
    ''' Taken once, when the form is constructed, from the current user's temporary folder as
    ''' reported by the system.
    ''' </summary>
    Dim _outputPath As String = System.IO.Path.GetTempPath()
    Dim _copyIndex As Integer
    Dim _pageCounter As Integer = 0
    Dim _axisDisplay As Integer
    Dim SetugoCalcDone As Boolean
    Dim _documentData As Object
    ''' <summary>
    ''' VB array bounds are upper limits, so New Boolean(3) gives four slots, indices 0 to 3, all
    ''' False at first.
    ''' </summary>
    Dim _pageSelected() As Boolean = New Boolean(3) {}
    ''' <summary>
    ''' Four flags, indices 0 to 3, all starting False, kept parallel in size to the page flags
    ''' above.
    ''' </summary>
    Dim _floorSelected() As Boolean = New Boolean(3) {}
    Dim _isInitialized As Boolean = False
    Dim ColumnIndex As Integer
    Dim _axisValue As Object
    Dim _sheetKind As Integer
    Dim PartIndex As Integer
    Dim SubStepIndex As Integer
    ''' <summary>
    ''' Initialised to 1 rather than 0, unlike the other counters here.
    ''' </summary>
    Dim _printCount As Integer = 1
    Dim _sectionIndex As Integer
    Dim _hasGrid As Boolean
    Dim _hasDate As Boolean
    Dim _hasTitle As Boolean
    Dim _isShrunk As Boolean
    Dim _isCentered As Boolean
    Dim _canvasWidth As Integer
    Dim _canvasHeight As Integer
    Dim _leftOffset As Integer
    Dim _topOffset As Integer
    Dim _copyCount As Object
    Dim _paperSettings As Object
    Dim _layoutData As Object
    Dim _sheetData As Object
    ''' <summary>
    ''' New Object(3, 1) is a 4 by 2 grid, for example four rows of two values each, with every cell
    ''' starting as Nothing.
    ''' </summary>
    Dim CornerCoords(,) As Object = New Object(3, 1) {}
    Dim _byteLimit As Object
    Dim _elevationData As Object
    ''' <summary>
    ''' Holds 101 entries, indices 0 to 100; any index above 100 raises IndexOutOfRangeException.
    ''' </summary>
    Dim _lineBuffer() As Object = New Object(100) {}
    Dim _lineCount As Object
    Dim _itemCount As Integer
    Dim _isLandscape As Boolean
    Dim _isDuplex As Boolean
    Dim _isColor As Boolean
    Dim BatchIndex As Integer
    Dim _paperSize As Integer
    Dim _orientation As Integer
    Dim _isCollated As Boolean
    Dim _originX As Object
    Dim _originY As Object
    Dim _previewIndex As Integer
    Dim _listItems As Object
    Dim _printerName As Object
    Dim _feedName As Object
    Dim _paperName As Object
    ''' <summary>
    ''' Each of these four count arrays has four Integer slots, indices 0 to 3, starting at 0.
    ''' </summary>
    Dim _pageCounts() As Integer = New Integer(3) {}
    Dim _floorCounts() As Integer = New Integer(3) {}
    Dim _wallCounts() As Integer = New Integer(3) {}
    Dim _hardwareCounts() As Integer = New Integer(3) {}
    Dim _statusText As String = ""
    Dim _leftOffset2 As Single
    Dim _startY As Single
    Dim _bottomOffset As Single
    Dim _blockStartY As Single
    Dim _columnWidth As Single
    Dim _rowHeight As Single
    Dim _sheetCount As Integer
    Dim _isReady As Boolean
    Dim _drawingContext As Object
    Dim _scale As Object
    Dim _hasErrors As Boolean
    Dim ResetMarker As Object
    Dim _cachedFeedSetting As Object
    Dim _feedOffsetSetting As Object
    Dim _planX As Double
    Dim _planY As Double
    Dim _planWidth As Double
    Dim _planHeight As Double
    Dim _elevationX As Double
    Dim _elevationY As Double
    Dim _elevationWidth As Double
    Dim _elevationHeight As Double
    Dim _axisOffsetX As Double
    Dim _axisOffsetY As Double
    Dim _axisScale As Double
    Dim _axisLength As Double
    Dim _axisStart() As Double = New Double(1) {}
    Dim _axisEnd() As Double = New Double(1) {}
    Dim _wallHeight As Double
    Dim _wallThickness As Double
    Dim _floorHeight As Double
    Dim _floorWidth As Double
    Dim _spanLength As Double
    Dim _loadValue As Double
    Dim _ratioValue As Double
    Dim _nValue As Double
    Dim _shearValue As Double
    Dim _deflection As Double
    Dim _xCoords() As Double = New Double(5) {}
    Dim _yCoords() As Double = New Double(5) {}
    Dim _currentDrawing As Object
    Dim _currentPlan As Object
    Dim _hardwareIndex As Integer
    Dim _nValueIndex As Integer
    Dim _markerA As Object
    Dim _layoutContext As Object
    Dim _hasDrawn As Boolean
    Dim _versionPrefix As Object
    Dim _detailState As Object
    Dim _tableState As Object
    Dim _headerState As Object
    Dim _footerState As Object
    ''' <summary>
    ''' A 21 by 4 table (indices 0 to 20 and 0 to 3), 84 cells, every one Nothing until filled.
    ''' </summary>
    Dim _tableCells(,) As Object = New Object(20, 3) {}
    Dim _tableHeader As Object
    ''' <summary>
    ''' A 3 by 5 grid, 15 cells.
    ''' </summary>
    Dim _summaryCells(,) As Object = New Object(2, 4) {}
    Dim _pageNumber As Integer
    ''' <summary>
    ''' Thirty-one slots, indices 0 to 30.
    ''' </summary>
    Dim _sheetCounts() As Object = New Object(30) {}
    Dim _labelSource As Object
    ''' <summary>
    ''' These four item arrays each have ten slots, indices 0 to 9.
    ''' </summary>
    Dim _itemsA() As Object = New Object(9) {}
    Dim _itemsB() As Object = New Object(9) {}
    Dim _itemsC() As Object = New Object(9) {}
    Dim _itemsD() As Object = New Object(9) {}
    Dim _layoutMode As Object
    Dim _isAlternate As Boolean
    Dim _pairItems() As Object = New Object(1) {}
    ''' <summary>
    ''' A 15 by 6 grid, indices 0 to 14 and 0 to 5.
    ''' </summary>
    Dim _rowCells(,) As Object = New Object(14, 5) {}
    Dim _lastState As Object
    Dim _isFirstPass As Boolean
    Dim _isLastPass As Boolean
    Dim IsDrawingFrame As Boolean
    Dim _leftGrid(,) As Object = New Object(3, 1) {}
    Dim _rightGrid(,) As Object = New Object(3, 1) {}
    Dim _isLeftSide As Boolean
    Dim _isRightSide As Boolean
    Dim _exportState As Object
    Dim _currentText As String = ""
    Dim _exportRow As Integer
    Dim _exportColumn As Integer
    Dim _exportPageNumber As Integer
    Dim _exportLineCount As Integer
    Dim _exportCopyCount As Integer
    Dim _exportStartIndex As Integer
    Dim _exportEndIndex As Integer
    Dim _exportWidth As Integer
    Dim _exportHeight As Integer
    Dim _exportMargin As Integer
    Dim _exportFileName As String
    ''' <summary>
    ''' The only Boolean field here that starts True; every other Boolean defaults to False.
    ''' </summary>
    Dim _allowSecondGroup As Boolean = True
    Dim _defaultPrintValue As Object = 0
    Dim _defaultPreviewValue As Object = 0

    ''' <summary>
    ''' The controls are built first through InitializeComponent, so any setup added after that call
    ''' can refer to them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try and Finally make sure the base form is always disposed, even if disposing the
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone. AndAlso skips the Nothing check's right side, avoiding a
            ' NullReferenceException when no container was created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Runs last, after the form's own components, so the base class can release the window
            ' handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
