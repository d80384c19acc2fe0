' Holds the controls and per-instance state of an attribute-editing Windows Forms dialog, declared
' as a Partial class marked DesignerGenerated so the Windows Forms designer treats it as its own.
' Each control sits in a Friend WithEvents field, so handlers declared with Handles on that field
' attach when the field is assigned and move to any control later assigned to it. Beside the
' controls it keeps a Graphics object, canvas width and height, an Integer counter, three Boolean
' flags and a set of Object-typed fields.
Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets any code in the same assembly reach these controls directly, not only the
    ''' form itself.
    ''' </summary>
    Friend WithEvents Radio面材35 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio面材34 As System.Windows.Forms.RadioButton
    Friend WithEvents Group階高変更 As System.Windows.Forms.GroupBox
    Friend WithEvents Text階高変更 As System.Windows.Forms.TextBox
    Friend WithEvents Radio接仕変21 As System.Windows.Forms.RadioButton
    Friend WithEvents Buttonデフォルト横架材間複写 As System.Windows.Forms.Button
    Friend WithEvents Check横架材上端上端 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Each 劣化程度 box pairs radio buttons 1 to 3 with a 改修 checkbox. Windows Forms makes radio
    ''' buttons exclusive only among siblings in one container, so if each set sits in its own
    ''' GroupBox, the 軸, 外, 中 and 内 sets each keep a separate choice.
    ''' </summary>
    Friend WithEvents Group劣化程度2 As System.Windows.Forms.GroupBox
    Friend WithEvents Check外劣変改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio外劣変3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio外劣変2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio外劣変1 As System.Windows.Forms.RadioButton
    Friend WithEvents Group劣化程度3 As System.Windows.Forms.GroupBox
    Friend WithEvents Check中劣変改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio中劣変3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio中劣変2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio中劣変1 As System.Windows.Forms.RadioButton
    Friend WithEvents Group劣化程度4 As System.Windows.Forms.GroupBox
    Friend WithEvents Check内劣変改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio内劣変3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio内劣変2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio内劣変1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button横架材上端上端 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Text接合部短期引張 As System.Windows.Forms.TextBox
    Friend WithEvents Button柱頭柱脚接合部説明 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Group開口低減方法面材高 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Text開口腰壁 As System.Windows.Forms.TextBox
    Friend WithEvents Text開口垂れ壁 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Check開口低減方法 As System.Windows.Forms.CheckBox
    Friend WithEvents Text外面劣化 As System.Windows.Forms.TextBox
    Friend WithEvents Text中面劣化 As System.Windows.Forms.TextBox
    Friend WithEvents Text内面劣化 As System.Windows.Forms.TextBox
    Friend WithEvents Group劣化程度1 As System.Windows.Forms.GroupBox
    Friend WithEvents Check軸劣変改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio軸劣変3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio軸劣変2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio軸劣変1 As System.Windows.Forms.RadioButton
    Friend WithEvents Group劣化程度 As System.Windows.Forms.GroupBox
    Friend WithEvents Check劣化程度 As System.Windows.Forms.CheckBox
    Friend WithEvents Check劣変改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio劣変3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio劣変2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio劣変1 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents Buttonデフォルト横架上上複写 As System.Windows.Forms.Button
    Friend WithEvents Button建告1460呼出 As System.Windows.Forms.Button

    ''' <summary>
    ''' Typed As Object, these fields accept any value, including Nothing. Member access on them is
    ''' late-bound, resolved at run time, which compiles only with Option Strict Off.
    ''' </summary>
    Private _itemOne As Object
    Private _itemTwo As Object
    Private _itemThree As Object
    Private _itemFour As Object
    Private _itemFive As Object
    ''' <summary>
    ''' Booleans start False and the Object fields start Nothing until assigned.
    ''' </summary>
    Private _flagOne As Boolean
    Private _diagonalLength As Object
    Private _itemSeven As Object
    Private _itemEight As Object
    Private _itemNine As Object
    Private _itemTen As Object
    Private _flagTwo As Boolean
    Private _itemEleven As Object
    Private _beamChangeCount As Object
    Private _itemThirteen As Object
    Private _itemFourteen As Object
    Private _itemFifteen As Object
    Private _itemSixteen As Object
    Private _itemSeventeen As Object
    Private _itemEighteen As Object
    Private _flagThree As Boolean
    ''' <summary>
    ''' Graphics implements IDisposable and wraps unmanaged drawing resources.
    ''' </summary>
    Private _graphics As Drawing.Graphics

    ''' <summary>
    ''' Integers default to 0, so width and height stay zero until set. An integer division (\) or
    ''' Mod by them before then throws DivideByZeroException.
    ''' </summary>
    Private _canvasWidth As Integer
    Private _canvasHeight As Integer
    Private _countFour As Integer

End Class
End Namespace
