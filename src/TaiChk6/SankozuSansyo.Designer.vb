Namespace TaiChk6
Partial Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    Friend WithEvents Text調査申込電話 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Text調査申込住所 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査申込氏名 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査申込郵番 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Text報告日 As System.Windows.Forms.TextBox
    Friend WithEvents Text報告月 As System.Windows.Forms.TextBox
    Friend WithEvents Text報告年 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label調査西暦年 As System.Windows.Forms.Label
    Friend WithEvents Text調査日 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査月 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査年 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Check調査屋根材５ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査屋根材４ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査屋根材３ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査屋根材２ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査屋根材１ As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Check調査構造４ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査構造３ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査構造２ As System.Windows.Forms.CheckBox
    Friend WithEvents Check調査構造１ As System.Windows.Forms.CheckBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Text調査階数地下 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査階数地上 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Text調査柱径 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査柱スパン As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Text調査竣工築年 As System.Windows.Forms.TextBox
    Friend WithEvents Label調査竣工西暦年 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Text調査竣工月 As System.Windows.Forms.TextBox
    Friend WithEvents Text調査竣工年 As System.Windows.Forms.TextBox
End Class
End Namespace
