Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    Friend WithEvents Text制震仕口剛性 As System.Windows.Forms.TextBox
    Friend WithEvents Text制震仕口耐力 As System.Windows.Forms.TextBox
    Friend WithEvents Label制震仕1 As System.Windows.Forms.Label
    Friend WithEvents Label制震仕3 As System.Windows.Forms.Label
    Friend WithEvents Label制震仕2 As System.Windows.Forms.Label
    Friend WithEvents Text制震仕口 As System.Windows.Forms.TextBox
    Friend WithEvents Check制震仕口 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox35 As System.Windows.Forms.GroupBox
    Friend WithEvents Label制震壁4 As System.Windows.Forms.Label
    Friend WithEvents Label233 As System.Windows.Forms.Label
    Friend WithEvents Button制震壁付 As System.Windows.Forms.Button
    Friend WithEvents Text制震壁付間隔 As System.Windows.Forms.TextBox
    Friend WithEvents Text制震壁付剛性 As System.Windows.Forms.TextBox
    Friend WithEvents Text制震壁付耐力 As System.Windows.Forms.TextBox
    Friend WithEvents Label制震壁3 As System.Windows.Forms.Label
    Friend WithEvents Label制震壁2 As System.Windows.Forms.Label
    Friend WithEvents Label制震壁1 As System.Windows.Forms.Label
    Friend WithEvents Text制震壁付 As System.Windows.Forms.TextBox
    Friend WithEvents Combo制震壁付 As System.Windows.Forms.ComboBox
    Friend WithEvents Check制震壁付 As System.Windows.Forms.CheckBox
    Friend WithEvents Button制震金具表示 As System.Windows.Forms.Button
    Friend WithEvents RadioButton三角編集 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton計測 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel計測 As System.Windows.Forms.Panel
    Friend WithEvents Label306 As System.Windows.Forms.Label
    Friend WithEvents Label309 As System.Windows.Forms.Label
    Friend WithEvents Label計測表示 As System.Windows.Forms.Label
    Friend WithEvents フォルダ変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents デフォルトフォルダToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退避フォルダToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadioButton選択2 As System.Windows.Forms.RadioButton
    Friend WithEvents AUTO開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 通芯任意一括ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label壁仕設変更 As System.Windows.Forms.Label
    Friend WithEvents Label壁仕設複写 As System.Windows.Forms.Label
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Group特殊床倍率 As System.Windows.Forms.GroupBox
    Friend WithEvents Text床倍率5 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率4 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率3 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率2 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率仕様5 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率仕様4 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率仕様3 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率仕様2 As System.Windows.Forms.TextBox
    Friend WithEvents Label310 As System.Windows.Forms.Label
    Friend WithEvents Label311 As System.Windows.Forms.Label
    Friend WithEvents Label312 As System.Windows.Forms.Label
    Friend WithEvents Label313 As System.Windows.Forms.Label
    Friend WithEvents Label314 As System.Windows.Forms.Label
    Friend WithEvents Label315 As System.Windows.Forms.Label
    Friend WithEvents Label316 As System.Windows.Forms.Label
    Friend WithEvents Label333 As System.Windows.Forms.Label
    Friend WithEvents Text床倍率1 As System.Windows.Forms.TextBox
    Friend WithEvents Text床倍率仕様1 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
End Class
End Namespace
