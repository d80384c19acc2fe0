Namespace TaiChk6
Partial Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Radio調査竣工平成 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査竣工昭和 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査竣工大正 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査竣工明治 As System.Windows.Forms.RadioButton
    Friend WithEvents Text調査構造特記 As System.Windows.Forms.TextBox
    Friend WithEvents Check調査外壁材７ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材６ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材５ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材４ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材３ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材２ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査外壁材１ As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Text調査１階小屋 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査２階小屋 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査３階小屋 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査延べ床 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査地階床 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査１階床 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査２階床 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査３階床 As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio調査小屋裏２ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査小屋裏１ As System.Windows.Forms.RadioButton
    Friend WithEvents Check調査露出躯３ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査露出躯２ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査露出躯１ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査樋材３ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査樋材２ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査樋材１ As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Text調査工事特記 As System.Windows.Forms.TextBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio調査工事４２ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査工事４１ As System.Windows.Forms.RadioButton
    Friend WithEvents Text調査工事内容４ As System.Windows.Forms.TextBox
    Friend WithEvents Text調査工事施工４ As System.Windows.Forms.TextBox
    Friend WithEvents Text調査工事種別４ As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio調査工事３２ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio調査工事３１ As System.Windows.Forms.RadioButton
    Friend WithEvents Text調査工事内容３ As System.Windows.Forms.TextBox
End Class
End Namespace
