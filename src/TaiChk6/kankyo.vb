' Declares the fields of a Windows Forms form: a tab control with seven pages, two buttons, and
' sets of radio buttons, check boxes, text boxes, labels and group boxes, plus private state
' fields. Every control field is declared WithEvents. Any method in the class with a Handles
' clause naming one of them is attached when that field is assigned, and detached when it is
' reassigned or cleared. No control is created or placed here. Each field stays Nothing until
' assigned, so reading a member through one before then throws NullReferenceException.
Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The seven tab pages are declared as separate fields. Showing one of them still depends on
    ''' its being added to this control's TabPages collection, and the order of that collection, not
    ''' the field numbers, sets the tab order.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Page fields are numbered 1 to 5, then 9 and 10. Code that finds a page by building its name
    ''' from a number must use these exact names.
    ''' </summary>
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Button fields are WithEvents, so a Click handler takes effect only through a Handles clause
    ''' or an explicit AddHandler. Replacing the Button instance moves Handles-clause wiring to the
    ''' new object.
    ''' </summary>
    Friend WithEvents Button設定 As System.Windows.Forms.Button
    Friend WithEvents Buttonキャンセル As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The seven X-direction and seven Y-direction radio sets share suffix numbers 1 to 7. Radio
    ''' buttons are mutually exclusive only among siblings with the same parent control. Each set
    ''' therefore gives one choice only if all of its members sit in one container, apart from the
    ''' other set.
    ''' </summary>
    Friend WithEvents GridLineXRadio7 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio6 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio5 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio4 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineXRadio1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GridLineYRadio7 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio6 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio5 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio4 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents GridLineYRadio1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Only ZoomRadio2 through ZoomRadio6 exist, five controls with no ZoomRadio1. Any loop or
    ''' lookup that maps an index to these names must start at 2.
    ''' </summary>
    Friend WithEvents ZoomRadio6 As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomRadio5 As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomRadio4 As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Five radio buttons, numbered 1 to 5. As with the other sets, checking one clears only the
    ''' other radio buttons that share its parent container.
    ''' </summary>
    Friend WithEvents ScreenStandardRadio5 As System.Windows.Forms.RadioButton
    Friend WithEvents ScreenStandardRadio4 As System.Windows.Forms.RadioButton
    Friend WithEvents ScreenStandardRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents ScreenStandardRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents ScreenStandardRadio1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Four radio buttons, one for each corner. Whether they are exclusive of one another depends
    ''' on their sharing a parent. None is checked by default unless its Checked property is set.
    ''' </summary>
    Friend WithEvents Radio原点右下 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio原点左下 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio原点右上 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio原点左上 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is a String that accepts any characters, including an empty value. Code that
    ''' reads this box or Text吸着距離 as a number must parse it and handle failure.
    ''' </summary>
    Friend WithEvents Text作図誤差 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Text吸着距離 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ScaleRadio numbering starts at 0 and runs to 4, five controls. Its numbering differs from
    ''' the sets that start at 1 or 2.
    ''' </summary>
    Friend WithEvents ScaleRadio4 As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleRadio1 As System.Windows.Forms.RadioButton
    Friend WithEvents ScaleRadio0 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' CheckBox.Checked defaults to False until set. A check box here carries only an on or off
    ''' state unless ThreeState is enabled on it.
    ''' </summary>
    Friend WithEvents Check許容偏心距離表示 As System.Windows.Forms.CheckBox
    Friend WithEvents Check矢印操作 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Check部屋中グリッド印刷 As System.Windows.Forms.CheckBox
    Friend WithEvents Checkグリッド表示 As System.Windows.Forms.CheckBox
    Friend WithEvents Textグリッド寸法 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Four radio buttons under one name stem. They work as one choice only when they share a
    ''' parent container.
    ''' </summary>
    Friend WithEvents Radioグリッド濃 As System.Windows.Forms.RadioButton
    Friend WithEvents Radioグリッドやや濃 As System.Windows.Forms.RadioButton
    Friend WithEvents Radioグリッドやや淡 As System.Windows.Forms.RadioButton
    Friend WithEvents Radioグリッド淡 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Check壁色黒 As System.Windows.Forms.CheckBox
    Friend WithEvents Check壁厚太く As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' Another free-text box. Its content is a String and needs parsing before any numeric use.
    ''' </summary>
    Friend WithEvents Text表示座標 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A radio button with no declared sibling of its kind. With AutoCheck on, clicking a checked
    ''' radio button does not clear it, so it can be turned off only from code or by checking
    ''' another radio button in the same container.
    ''' </summary>
    Friend WithEvents MsMinchoRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The Label金物 fields are numbered 1 to 9 and the Label符号 fields 1 to 11. Code that addresses
    ''' them by a built name must stay within those ranges.
    ''' </summary>
    Friend WithEvents Label金物9 As System.Windows.Forms.Label
    Friend WithEvents Label金物8 As System.Windows.Forms.Label
    Friend WithEvents Label金物7 As System.Windows.Forms.Label
    Friend WithEvents Label金物6 As System.Windows.Forms.Label
    Friend WithEvents Label金物5 As System.Windows.Forms.Label
    Friend WithEvents Label金物4 As System.Windows.Forms.Label
    Friend WithEvents Label金物3 As System.Windows.Forms.Label
    Friend WithEvents Label金物2 As System.Windows.Forms.Label
    Friend WithEvents Label符号11 As System.Windows.Forms.Label
    Friend WithEvents Label符号10 As System.Windows.Forms.Label
    Friend WithEvents Label符号9 As System.Windows.Forms.Label
    Friend WithEvents Label符号8 As System.Windows.Forms.Label
    Friend WithEvents Label符号7 As System.Windows.Forms.Label
    Friend WithEvents Label符号6 As System.Windows.Forms.Label
    Friend WithEvents Label符号5 As System.Windows.Forms.Label
    Friend WithEvents Label符号4 As System.Windows.Forms.Label
    Friend WithEvents Label符号3 As System.Windows.Forms.Label
    Friend WithEvents Label符号2 As System.Windows.Forms.Label
    Friend WithEvents Floor2Label1 As System.Windows.Forms.Label
    Friend WithEvents Floor1Label1 As System.Windows.Forms.Label
    Friend WithEvents Label金物1 As System.Windows.Forms.Label
    Friend WithEvents Label符号1 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents GroupBox42 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox44 As System.Windows.Forms.GroupBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    ''' <summary>
    ''' The RigidLow and RigidBase groups each hold four free-text boxes, with X and Y suffixes for
    ''' 2 and 3. As with the other text boxes, their values are Strings until parsed.
    ''' </summary>
    Friend WithEvents RigidLow2YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RigidLow2XTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RigidLow3YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents RigidLow3XTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox43 As System.Windows.Forms.GroupBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents RigidBase2YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RigidBase2XTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RigidBase3YTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents RigidBase3XTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox36 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents Check基礎仕様表示 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox35 As System.Windows.Forms.GroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Text斜め壁誤差 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents ContinuousWallUnder900CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents Check任意形状割増 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Sixteen radio buttons, Radio壁E through Radio壁T, with no A to D. They behave as a single
    ''' choice only if all sixteen share one parent container.
    ''' </summary>
    Friend WithEvents Radio壁T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁S As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁R As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁Q As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁P As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁O As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁N As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁M As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁L As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁K As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁J As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁I As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁H As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁G As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁F As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁E As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Two more free-text boxes. An empty or non-numeric entry reaches any reader as-is, so
    ''' conversion must handle failure.
    ''' </summary>
    Friend WithEvents Text標準せん断力係数 As System.Windows.Forms.TextBox
    Friend WithEvents Label672 As System.Windows.Forms.Label
    Friend WithEvents Text建物地震地域係数 As System.Windows.Forms.TextBox
    Friend WithEvents Label674 As System.Windows.Forms.Label

    ''' <summary>
    ''' Fields declared with Dim at class level are Private. This one holds a reference of type
    ''' StructuralCalc.SharedState.TabPageVisibility and starts as Nothing.
    ''' </summary>
    Dim _projectOptions As StructuralCalc.SharedState.TabPageVisibility
    ''' <summary>
    ''' The four _stateValue fields are typed Object, so any value can be stored. Value types are
    ''' boxed, and uses need late binding or casts. Each starts as Nothing.
    ''' </summary>
    Dim _stateValue1 As Object
    Dim _stateValue2 As Object
    Dim _stateValue3 As Object
    Dim _stateValue4 As Object
    ''' <summary>
    ''' The three Boolean flags all start as False.
    ''' </summary>
    Dim _isSyncing As Boolean
    Dim _isDirty As Boolean
    Dim _isReady As Boolean
    ''' <summary>
    ''' Integer field, initialised to 0 by default.
    ''' </summary>
    Dim _currentIndex As Integer
End Class
End Namespace
