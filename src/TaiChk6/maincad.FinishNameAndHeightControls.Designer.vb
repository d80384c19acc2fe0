Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroundQualityGoodRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Label463 As System.Windows.Forms.Label
    Friend WithEvents LineShape243 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label515 As System.Windows.Forms.Label
    Friend WithEvents Text床面積3 As System.Windows.Forms.TextBox
    Friend WithEvents BraceCountLabel As System.Windows.Forms.Label
    Friend WithEvents Button階高複写 As System.Windows.Forms.Button
    Friend WithEvents SeismicWeight3StoryRc2Label As System.Windows.Forms.Label
    Friend WithEvents SeismicWeight3StoryRcLabel As System.Windows.Forms.Label
    Friend WithEvents SeismicWeightRoofRcLabel As System.Windows.Forms.Label
    Friend WithEvents SeismicWeightRoofRc2Label As System.Windows.Forms.Label
    Friend WithEvents Label非木造通知 As System.Windows.Forms.Label
    Friend WithEvents Button床名称1 As System.Windows.Forms.Button
    Friend WithEvents Button床名称2 As System.Windows.Forms.Button
    Friend WithEvents Buttonバル床名称2 As System.Windows.Forms.Button
    Friend WithEvents Buttonバル床名称1 As System.Windows.Forms.Button
    Friend WithEvents Button内壁名称2 As System.Windows.Forms.Button
    Friend WithEvents Button外壁名称2 As System.Windows.Forms.Button
    Friend WithEvents Button内壁名称1 As System.Windows.Forms.Button
    Friend WithEvents Button外壁名称1 As System.Windows.Forms.Button
    Friend WithEvents Button建告1460呼出 As System.Windows.Forms.Button
    Friend WithEvents Label203 As System.Windows.Forms.Label
    Friend WithEvents Text施行令最高高 As System.Windows.Forms.TextBox
    Friend WithEvents Label209 As System.Windows.Forms.Label
    Friend WithEvents Text階高割増1 As System.Windows.Forms.TextBox
    Friend WithEvents Text階高割増2 As System.Windows.Forms.TextBox
    Friend WithEvents Text階高割増3 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label210 As System.Windows.Forms.Label
    Friend WithEvents NValueThreeStoryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NValueLabel31 As System.Windows.Forms.Label
    Friend WithEvents NValueLabel30 As System.Windows.Forms.Label
    Friend WithEvents NValueLabel32 As System.Windows.Forms.Label
    Friend WithEvents ChangeStories32MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeStories30MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeStories31MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label12非木 As System.Windows.Forms.Label
    Friend WithEvents Ta壁端柱ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
