Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    Friend WithEvents main_bord As System.Windows.Forms.PictureBox
    Friend WithEvents sub_bord As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label水平垂直 As System.Windows.Forms.Label
    Friend WithEvents 原点中央ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 原点左上ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 原点右上ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 原点左下ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 原点右下ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents Panel特殊壁 As System.Windows.Forms.Panel
    Friend WithEvents Button壁複写Ｔ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｓ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｒ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｑ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｐ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｏ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｎ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｍ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｌ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｋ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｊ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｉ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｈ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｇ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｆ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｅ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｄ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｃ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ｂ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｔ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｓ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｒ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｑ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｐ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｏ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｎ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｍ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｌ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｋ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｊ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｉ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｈ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｇ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｆ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｅ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｄ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｃ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ｂ As System.Windows.Forms.Button
    Friend WithEvents Button壁複写Ａ As System.Windows.Forms.Button
    Friend WithEvents Button壁仕様Ａ As System.Windows.Forms.Button
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Panel床面積 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox49 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckＤＦ床面積 As System.Windows.Forms.CheckBox
    Friend WithEvents Label算定方法５ As System.Windows.Forms.Label
    Friend WithEvents Label算定方法４ As System.Windows.Forms.Label
    Friend WithEvents Label算定方法３ As System.Windows.Forms.Label
    Friend WithEvents Label算定方法２ As System.Windows.Forms.Label
    Friend WithEvents Label算定方法１ As System.Windows.Forms.Label
    Friend WithEvents ButtonＤＦ元 As System.Windows.Forms.Button
    Friend WithEvents Check考慮無床面有 As System.Windows.Forms.CheckBox
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelＤＦ３階申請床 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label

End Class
End Namespace
