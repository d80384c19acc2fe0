Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared WithEvents, so any Handles clause on them binds to whatever
    ''' instance is currently assigned. Assigning a new control to a field moves those handlers to
    ''' it and detaches them from the old one.
    ''' </summary>
    Friend WithEvents LabelＸ座標D As System.Windows.Forms.Label
    Friend WithEvents LabelＹ座標 As System.Windows.Forms.Label
    Friend WithEvents LabelＸ座標 As System.Windows.Forms.Label
    Friend WithEvents Label壁量Ｙ題 As System.Windows.Forms.Label
    Friend WithEvents Label壁量Ｘ題 As System.Windows.Forms.Label
    Friend WithEvents LabelＹ座標D題 As System.Windows.Forms.Label
    Friend WithEvents LabelＸ座標D題 As System.Windows.Forms.Label
    Friend WithEvents LabelＹ座標題 As System.Windows.Forms.Label
    Friend WithEvents LabelＸ座標題 As System.Windows.Forms.Label
    Friend WithEvents List室名一覧 As System.Windows.Forms.ListBox
    Friend WithEvents Button接合金物一覧 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel入力状態 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Radio buttons exclude each other only among siblings in the same parent container. Moving
    ''' one of these to another panel makes it independent of the rest.
    ''' </summary>
    Friend WithEvents RadioButton線上点 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton直角点 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton中点 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton交点 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton端点 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonフリー As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonグリッド As System.Windows.Forms.RadioButton
    Friend WithEvents ShigutiMainBord As System.Windows.Forms.Panel
    Friend WithEvents Panelグリッド分割 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The same sibling rule applies to the grid-division options. Their mutual exclusion depends
    ''' on which container they are placed in.
    ''' </summary>
    Friend WithEvents RadioButton６分割 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton４分割 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton３分割 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton２分割 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel上下階枠 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton上階 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton当階 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton下階 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button軸組次 As System.Windows.Forms.Button
    Friend WithEvents Button軸組前 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel設計概要 As System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The ground-class, building-weight, storey-count and eccentricity choices rely on that same
    ''' sibling rule. Each set keeps a single selection only while it stays inside its own
    ''' container.
    ''' </summary>
    Friend WithEvents Radio３種地盤 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio２種地盤 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio１種地盤 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio非常に重い建物 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio重い建物 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio軽い建物 As System.Windows.Forms.RadioButton
    Friend WithEvents Check９００未満算定 As System.Windows.Forms.CheckBox
    Friend WithEvents Check非木造割増1 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio３階建 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio２階建 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio平家建 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A TextBox accepts any characters, including an empty string. Reading this value as a number
    ''' therefore needs its own parsing and range check.
    ''' </summary>
    Friend WithEvents Text１間寸法 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Radio偏心１５ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio偏心３０ As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents ShigutiSubBord As System.Windows.Forms.PictureBox
    Friend WithEvents Panel壁仕様複写 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox52 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The wall-specification copy options follow the same single-selection-per-container rule.
    ''' </summary>
    Friend WithEvents Radio壁複仕様T As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁複仕様S As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁複仕様R As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁複仕様Q As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁複仕様P As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁複仕様O As System.Windows.Forms.RadioButton

End Class
End Namespace
