Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing
Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' These are Friend WithEvents fields, so other code in the same assembly can reach them, and
	''' methods can bind to them with Handles clauses. Assigning another control to one of these
	''' fields moves those handlers to the new instance and leaves the old control without them.
	''' </summary>
	Friend WithEvents Text無開壁長Y1 As System.Windows.Forms.TextBox
    Friend WithEvents Text無開壁長Y2 As System.Windows.Forms.TextBox
    Friend WithEvents Text無開壁長Y3 As System.Windows.Forms.TextBox
    Friend WithEvents Text無開建長Y1 As System.Windows.Forms.TextBox
    Friend WithEvents Text無開建長Y2 As System.Windows.Forms.TextBox
    Friend WithEvents Text無開建長Y3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox36 As System.Windows.Forms.GroupBox
    Friend WithEvents Button制震仕口読込 As System.Windows.Forms.Button
    Friend WithEvents Button制震仕口登録 As System.Windows.Forms.Button
    Friend WithEvents Label269 As System.Windows.Forms.Label
    Friend WithEvents Label268 As System.Windows.Forms.Label
    Friend WithEvents Label267 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Check劣化補強後09 As System.Windows.Forms.CheckBox
    Friend WithEvents ReportFormRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton垂腰壁 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Button積雪割増1 As System.Windows.Forms.Button
    Friend WithEvents Text積雪割増 As System.Windows.Forms.TextBox
    Friend WithEvents Panel積雪割増 As System.Windows.Forms.Panel
    Friend WithEvents Label300 As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbered boxes are declared from 5 down to 1. Field declaration order has no effect on
    ''' tab order or layout, which TabIndex, Location and the order controls are added to a
    ''' container decide.
    ''' </summary>
    Friend WithEvents Text積割増計5 As System.Windows.Forms.TextBox
    Friend WithEvents Text積割増計4 As System.Windows.Forms.TextBox
    Friend WithEvents Text積割増計3 As System.Windows.Forms.TextBox
    Friend WithEvents Text積割増計2 As System.Windows.Forms.TextBox
    Friend WithEvents Text積割増計1 As System.Windows.Forms.TextBox
    Friend WithEvents Label299 As System.Windows.Forms.Label
    Friend WithEvents Label298 As System.Windows.Forms.Label
    Friend WithEvents Label297 As System.Windows.Forms.Label
    Friend WithEvents Label296 As System.Windows.Forms.Label
    Friend WithEvents Label295 As System.Windows.Forms.Label
    Friend WithEvents Label294 As System.Windows.Forms.Label
    Friend WithEvents Button積雪割増3 As System.Windows.Forms.Button
    Friend WithEvents Button積雪割増2 As System.Windows.Forms.Button
    Friend WithEvents Text軟弱地盤割増 As System.Windows.Forms.TextBox
    Friend WithEvents Label301 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 環境設定削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Only suffixes 10 to 13 of this check box series are declared here. Code that loops over the
    ''' series by building names needs every number it expects to exist as a field.
    ''' </summary>
    Friend WithEvents DeteriorationBelow10Check13 As System.Windows.Forms.CheckBox
    Friend WithEvents DeteriorationBelow10Check12 As System.Windows.Forms.CheckBox
    Friend WithEvents DeteriorationBelow10Check11 As System.Windows.Forms.CheckBox
    Friend WithEvents DeteriorationBelow10Check10 As System.Windows.Forms.CheckBox
    Friend WithEvents サブパネルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents サブパネルButton As System.Windows.Forms.Button
    Friend WithEvents WallSpecNewClearButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox37 As System.Windows.Forms.GroupBox
    Friend WithEvents Button他転記1 As System.Windows.Forms.Button
    Friend WithEvents Button75転記1 As System.Windows.Forms.Button
    Friend WithEvents Button胴縁計算 As System.Windows.Forms.Button
    Friend WithEvents Label317 As System.Windows.Forms.Label
    Friend WithEvents Label修剛4 As System.Windows.Forms.Label
    Friend WithEvents Label修剛3 As System.Windows.Forms.Label
    Friend WithEvents Label修耐4 As System.Windows.Forms.Label
    Friend WithEvents Label修耐3 As System.Windows.Forms.Label
    Friend WithEvents Label修剛2 As System.Windows.Forms.Label
    Friend WithEvents Label修剛1 As System.Windows.Forms.Label
    Friend WithEvents Label修耐2 As System.Windows.Forms.Label
    Friend WithEvents Label修耐1 As System.Windows.Forms.Label
    Friend WithEvents Label308 As System.Windows.Forms.Label
    Friend WithEvents Label307 As System.Windows.Forms.Label
    Friend WithEvents WallSpecChangeTextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents WallSpecChangeTextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Button胴縁仕様 As System.Windows.Forms.Button
    Friend WithEvents Button他転記2 As System.Windows.Forms.Button
    Friend WithEvents Button75転記2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox39 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The three choices are declared from 3 down to 1. Their numbering, not declaration order,
    ''' tells them apart.
    ''' </summary>
    Friend WithEvents Radio構造体分類3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio構造体分類2 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio構造体分類1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label精密構造体 As System.Windows.Forms.Label
    Friend WithEvents Label構造体 As System.Windows.Forms.Label
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents 開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Group制震金具 As System.Windows.Forms.GroupBox
End Class
End Namespace
