Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    Friend WithEvents Text設計住所２ As System.Windows.Forms.TextBox
    Friend WithEvents Text設計郵便 As System.Windows.Forms.TextBox
    Friend WithEvents Text設計住所１ As System.Windows.Forms.TextBox
    Friend WithEvents Text建物仕様外壁 As System.Windows.Forms.TextBox
    Friend WithEvents Text建物仕様屋根 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Check軟弱地盤 As System.Windows.Forms.CheckBox
    Friend WithEvents Group上部構造評点一般 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents Group必要耐力一般 As System.Windows.Forms.GroupBox
    Friend WithEvents Group切り上げ As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Check形状割増 As System.Windows.Forms.CheckBox
    Friend WithEvents Group床仕様 As System.Windows.Forms.GroupBox
    Friend WithEvents Group接合部仕様 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio加筆改完了 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio加筆改診断 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio加筆診断時 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio加筆補強後 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio加筆補強前 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio加筆無し As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio枠組工法 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio伝統構法 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio在来軸組 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio精密診断 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio一般診断 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio建物階数 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio壁位置階数 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio接合金物計算無 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio接合金物計算有 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio必要耐力４５ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio必要耐力切上 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio積雪多雪 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio積雪一般 As System.Windows.Forms.RadioButton
    Friend WithEvents Group最深積雪量 As System.Windows.Forms.GroupBox
    Friend WithEvents Text最深積雪量 As System.Windows.Forms.TextBox
    Friend WithEvents Radio地域係数07 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio地域係数08 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio地域係数09 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio地域係数10 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio地域係数12 As System.Windows.Forms.RadioButton
    Friend WithEvents Button形状割増係数 As System.Windows.Forms.Button
    Friend WithEvents Label形状割1 As System.Windows.Forms.Label
    Friend WithEvents Label形状割2 As System.Windows.Forms.Label
    Friend WithEvents Label形状割3 As System.Windows.Forms.Label
    Friend WithEvents Text形状割増１階 As System.Windows.Forms.TextBox
    Friend WithEvents Text形状割増２階 As System.Windows.Forms.TextBox
    Friend WithEvents Text形状割増３階 As System.Windows.Forms.TextBox
    Friend WithEvents Check４ｍ吹抜 As System.Windows.Forms.CheckBox
    Friend WithEvents Radio床仕様３ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio床仕様２ As System.Windows.Forms.RadioButton
    Friend WithEvents Radio床仕様１ As System.Windows.Forms.RadioButton
    Friend WithEvents Button接合係数一括変換 As System.Windows.Forms.Button
    Friend WithEvents Panel精密接合部仕様 As System.Windows.Forms.Panel

End Class
End Namespace
