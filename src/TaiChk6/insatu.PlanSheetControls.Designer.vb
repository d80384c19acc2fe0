Namespace TaiChk6
Partial Class insatu
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Check平面劣化 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面接合 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面基礎 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面改修 As System.Windows.Forms.CheckBox
    Friend WithEvents Check壁仕様一覧 As System.Windows.Forms.CheckBox
    Friend WithEvents Check建物概要 As System.Windows.Forms.CheckBox
    Friend WithEvents Check水平構面 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面図 As System.Windows.Forms.CheckBox
    Friend WithEvents Check全頁選択 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Check室名表示 As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents Check接合 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Check直下率 As System.Windows.Forms.CheckBox
    Friend WithEvents Checkズレ修正 As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面壁高さ As System.Windows.Forms.CheckBox
    Friend WithEvents Check平面外内壁高 As System.Windows.Forms.CheckBox
    Friend WithEvents Check面積壁長ライン図 As System.Windows.Forms.CheckBox
End Class
End Namespace
