Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Handles clause attaches to whatever control a WithEvents field holds. Assigning another
    ''' control, or Nothing, to one of these fields moves or drops its handlers. Renaming a field
    ''' breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip 'ステータスストリップ
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip 'メニューストリップ
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip 'ツールストリップ

    ''' <summary>
    ''' Windows Forms makes radio buttons exclude each other only when they share a parent container
    ''' and have AutoCheck on. Moving a button into or out of a group box therefore changes which
    ''' options switch each other off.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton床剛性 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonバルコニー As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準耐力壁 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton耐力壁線 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton部屋線消去 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton小屋裏物置 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton床面積入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton梁入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton柱入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton通り芯入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton床入力 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These buttons exclude only the buttons in their own container. A choice here does not clear
    ''' a choice in another container, so code reading the mode may find buttons checked in more
    ''' than one group.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton特殊H As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊G As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊F As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊E As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊D As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊C As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊B As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊A As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton制震金具 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton数値入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊壁 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton耐壁線 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton火打 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton多角入力 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton出隅柱 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton準壁1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton通し柱 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These two exclude each other only if they share a parent. Code that reads them should not
    ''' assume that exactly one of them is checked.
    ''' </summary>
    Friend WithEvents YDirection As System.Windows.Forms.RadioButton
    Friend WithEvents XDirection As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton梁配置 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton単柱 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton平行複写 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁09 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁08 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁07 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁06 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁05 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁04 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁03 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁02 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton壁01 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton三角床 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton複写 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton選択 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton移動 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton四角床 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonエリア削除 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton単線削除 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton補助線 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton特殊T As System.Windows.Forms.RadioButton

End Class
End Namespace
