' Declares a Windows Forms window that keeps its state in private fields: fixed-size arrays,
' counters, flags, coordinate holders and a process object. Field initializers set all of these up
' before the constructor body runs. The constructor only calls InitializeComponent, and Dispose
' releases the component container before handing off to the base form's disposal.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' In Visual Basic the number in parentheses is the upper bound, so each of these four arrays
    ''' has 11 elements, indices 0 through 10.
    ''' </summary>
    Private _levelValues(10) As Single
    Private _levelWeights(10) As Single
    Private _levelScales(10) As Single
    Private _levelOffsets(10) As Single
    Private CategoryLevel As Integer = 0
    Private FirstGrade As Integer = 0
    Private SecondGrade As Integer = 0
    Private ThirdGrade As Integer = 0
    Private SpanLength As Integer = 0
    Private JudgeResult As Integer = 0
    Private _stage As Integer = 0
    ''' <summary>
    ''' Holds 40 slots, indices 0 through 39.
    ''' </summary>
    Private _pendingItems(39) As Object
    Private _retryCount As Integer = 0
    Private _selectedRow As Integer = 0
    Private _selectedColumn As Integer = 0
    Private PointSnapping As Boolean = False
    Private _dragStartX As Single = 0.0F
    Private _dragStartY As Single = 0.0F
    Private _clickCount As Integer = 0
    Private _hitCount As Integer = 0
    Private _missCount As Integer = 0
    ''' <summary>
    ''' These are declared As Object, so the initial 0 is a boxed Integer, and reading them as
    ''' numbers needs a conversion at run time.
    ''' </summary>
    Private FirstX As Object = 0
    Private SecondX As Object = 0
    Private ThirdX As Object = 0
    Private FourthX As Object = 0
    Private FirstY As Object = 0
    Private SecondY As Object = 0
    Private ThirdY As Object = 0
    Private FourthY As Object = 0
    Private WorkMode As Integer = 0
    Private CurrentGroup As Integer = 0
    Private _playerName As String = ""
    Private _statusText As String = ""
    Private _messageText As String = ""
    Private CurrentFileName As String = ""
    Private LoadValues(30) As Object
    ''' <summary>
    ''' Two upper bounds, so this is 2001 rows by 80 columns, about 160,000 Object references
    ''' allocated with every form instance.
    ''' </summary>
    Private Cells(2000, 79) As Object
    Private _laneCounts(3) As Integer
    Private _laneOffsets(3) As Integer
    Private _laneLengths(3) As Integer
    Private _laneStates(3) As Integer
    Private _queuedLeft(9) As Object
    Private _queuedRight(9) As Object
    Private _tileGrid(3, 1) As Object
    ''' <summary>
    ''' Holds 4001 rows of two slots each, indices 0 and 1 in the second dimension.
    ''' </summary>
    Private _candidatePoints(4000, 1) As Object
    ''' <summary>
    ''' Holds 1001 rows by 80 columns, so it is shorter than Cells but has the same column count.
    ''' </summary>
    Private SavedCadData(1000, 79) As Object
    Private _movedLines(100, 79) As Object
    Private SelectionValues(6) As Object
    Private PointXs(4) As Object
    Private PointYs(4) As Object
    Private _isDragging2 As Boolean = False
    Private _scaledWidth As Integer = 0
    Private _boardHeight As Integer = 0
    Private _canvasWidth As Integer = 0
    Private _bonusCount As Integer = 0
    Private _isCreatingNewFile As Boolean = True
    Private _angleValues(1) As Double
    Private _speedValues(1) As Double
    Private _pointXs(30) As Object
    Private _pointYs(30) As Object
    Private _pathPoints(20) As Point
    Private _trailPoints(100) As Point
    Private _rowIndex As Integer = 0
    Private _trailLength As Integer = 0
    Private _trailHead As Integer = 0
    Private _labelNames(10) As String
    Private _cornerItems(3) As Object
    Private _edgeItems(3) As Object
    Private _shadowItems(3) As Object
    Private _highlightItems(3) As Object
    Private _pairItems(1) As Object
    Private _iconSlots(3) As Object
    Private _badgeSlots(3) As Object
    Private _markerSlots(3) As Object
    Private _overlaySlots(3) As Object
    Private _tagSlots(3) As Object
    ''' <summary>
    ''' WithEvents lets methods bind to this process's events through Handles clauses. The New here
    ''' creates the Process object as soon as the form is constructed, before any program is
    ''' started.
    ''' </summary>
    Private WithEvents objProcess As New System.Diagnostics.Process()
    ''' <summary>
    ''' GetTempPath is evaluated once per form instance, during field initialization.
    ''' </summary>
    Private _basePath As String = System.IO.Path.GetTempPath()
    Private _isRecording As Boolean = False
    Private _isSaving As Boolean = False
    Private _isExporting As Boolean = False
    Private _lastClickPoint As Point = Point.Empty
    Private _flipped As Boolean = True
    Private _currentStage As Integer = 1
    Private _filterId As Integer = 0
    Private LabelHit As Boolean = False
    Private _isLocked As Boolean = False
    Private _fileNames(2) As String
    Private _closeRequested As Boolean = False
    Private _loadFailed As Boolean = False
    Private _isResizing As Boolean = False
    Private _calculationLocked As Boolean = False
    Private _cursorX As Integer = 0
    Private _cursorY As Integer = 0
    Private _gridX As Integer = 0
    Private _gridY As Integer = 0
    Private _isConfirmed As Boolean = False
    Private _attemptCount As Integer = 0
    Private _isMuted As Boolean = False
    Private _isFullscreen As Boolean = False

    ''' <summary>
    ''' Field initializers have already run when this body starts, so the arrays, objProcess and
    ''' _basePath exist before InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' When disposing is False, other managed objects are left alone. The Nothing check
            ' covers a container that was never assigned.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
