Namespace TaiChk6
Partial Class kankyo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.GroupBox75 = New System.Windows.Forms.GroupBox()
        Me.Label２階11 = New System.Windows.Forms.Label()
        Me.Label２階10 = New System.Windows.Forms.Label()
        Me.Label２階9 = New System.Windows.Forms.Label()
        Me.Label２階8 = New System.Windows.Forms.Label()
        Me.Label２階7 = New System.Windows.Forms.Label()
        Me.Label２階6 = New System.Windows.Forms.Label()
        Me.Label２階5 = New System.Windows.Forms.Label()
        Me.Label２階4 = New System.Windows.Forms.Label()
        Me.Label２階3 = New System.Windows.Forms.Label()
        Me.Label２階2 = New System.Windows.Forms.Label()
        Me.Label１階11 = New System.Windows.Forms.Label()
        Me.Label１階10 = New System.Windows.Forms.Label()
        Me.Label１階9 = New System.Windows.Forms.Label()
        Me.Label１階8 = New System.Windows.Forms.Label()
        Me.Label１階7 = New System.Windows.Forms.Label()
        Me.Label１階6 = New System.Windows.Forms.Label()
        Me.Label１階5 = New System.Windows.Forms.Label()
        Me.Label１階4 = New System.Windows.Forms.Label()
        Me.Label１階3 = New System.Windows.Forms.Label()
        Me.Label１階2 = New System.Windows.Forms.Label()
        Me.Label金物11 = New System.Windows.Forms.Label()
        Me.Label金物10 = New System.Windows.Forms.Label()
        Me.Label金物9 = New System.Windows.Forms.Label()
        Me.Label金物8 = New System.Windows.Forms.Label()
        Me.Label金物7 = New System.Windows.Forms.Label()
        Me.Label金物6 = New System.Windows.Forms.Label()
        Me.Label金物5 = New System.Windows.Forms.Label()
        Me.Label金物4 = New System.Windows.Forms.Label()
        Me.Label金物3 = New System.Windows.Forms.Label()
        Me.Label金物2 = New System.Windows.Forms.Label()
        Me.Label符号11 = New System.Windows.Forms.Label()
        Me.Label符号10 = New System.Windows.Forms.Label()
        Me.Label符号9 = New System.Windows.Forms.Label()
        Me.Label符号8 = New System.Windows.Forms.Label()
        Me.Label符号7 = New System.Windows.Forms.Label()
        Me.Label符号6 = New System.Windows.Forms.Label()
        Me.Label符号5 = New System.Windows.Forms.Label()
        Me.Label符号4 = New System.Windows.Forms.Label()
        Me.Label符号3 = New System.Windows.Forms.Label()
        Me.Label符号2 = New System.Windows.Forms.Label()
        Me.Floor2Label1 = New System.Windows.Forms.Label()
        Me.Floor1Label1 = New System.Windows.Forms.Label()
        Me.Label金物1 = New System.Windows.Forms.Label()
        Me.Label符号1 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Radio壁倍率変換２ = New System.Windows.Forms.RadioButton()
        Me.Radio壁倍率変換１ = New System.Windows.Forms.RadioButton()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Check壁倍率３位 = New System.Windows.Forms.CheckBox()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.Check出力WEE = New System.Windows.Forms.CheckBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.CheckＢａｌ印刷方法 = New System.Windows.Forms.CheckBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Check日時印刷 = New System.Windows.Forms.CheckBox()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.Radio日付印刷 = New System.Windows.Forms.RadioButton()
        Me.Radio日時印刷 = New System.Windows.Forms.RadioButton()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Text壁内法１階 = New System.Windows.Forms.TextBox()
        Me.Text壁内法２階 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Text壁内法３階 = New System.Windows.Forms.TextBox()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.Check精密劣化低減 = New System.Windows.Forms.CheckBox()
        Me.GroupBox37 = New System.Windows.Forms.GroupBox()
        Me.Check精算法表31 = New System.Windows.Forms.CheckBox()
        Me.GroupBox77 = New System.Windows.Forms.GroupBox()
        Me.Check斜め表示 = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text制震分割 = New System.Windows.Forms.TextBox()
        Me.Text制震幅 = New System.Windows.Forms.TextBox()
        Me.Text制震高 = New System.Windows.Forms.TextBox()
        Me.Text制震基点 = New System.Windows.Forms.TextBox()
        Me.GroupBox39 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Check保存方法変更 = New System.Windows.Forms.CheckBox()
        Me.Check保存方式変更 = New System.Windows.Forms.CheckBox()
        Me.CheckFile保存方法 = New System.Windows.Forms.CheckBox()
        Me.GroupBox79 = New System.Windows.Forms.GroupBox()
        Me.サブパネル表示Check = New System.Windows.Forms.CheckBox()
        Me.GroupBox80 = New System.Windows.Forms.GroupBox()
        Me.Check室名リスト行間 = New System.Windows.Forms.CheckBox()
        Me.Radio文字6 = New System.Windows.Forms.RadioButton()
        Me.Radio文字4 = New System.Windows.Forms.RadioButton()
        Me.Radio文字5 = New System.Windows.Forms.RadioButton()
        Me.Radio文字3 = New System.Windows.Forms.RadioButton()
        Me.GroupBox81 = New System.Windows.Forms.GroupBox()
        Me.Radio表示5 = New System.Windows.Forms.RadioButton()
        Me.Radio表示4 = New System.Windows.Forms.RadioButton()
        Me.Radio表示3 = New System.Windows.Forms.RadioButton()
        Me.Radio表示2 = New System.Windows.Forms.RadioButton()
        Me.Radio表示1 = New System.Windows.Forms.RadioButton()
        Me.Check視認性向上 = New System.Windows.Forms.CheckBox()
        Me.GroupBox40 = New System.Windows.Forms.GroupBox()
        Me.CheckＹ方向表示 = New System.Windows.Forms.CheckBox()
        Me.Check壁長桁数変更 = New System.Windows.Forms.CheckBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.Button関連付解除 = New System.Windows.Forms.Button()
        Me.Button関連付設定 = New System.Windows.Forms.Button()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Checkプリンター設定 = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Comboプリンター = New System.Windows.Forms.ComboBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Check床重複 = New System.Windows.Forms.CheckBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Text自動保存時間 = New System.Windows.Forms.TextBox()
        Me.Check自動保存 = New System.Windows.Forms.CheckBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Checkフォームタイトル = New System.Windows.Forms.CheckBox()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.Check精密有開口 = New System.Windows.Forms.CheckBox()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Check壁位置階数 = New System.Windows.Forms.CheckBox()
        Me.GroupBox38 = New System.Windows.Forms.GroupBox()
        Me.Group壁仕様算定 = New System.Windows.Forms.GroupBox()
        Me.Checkその他ボード考慮 = New System.Windows.Forms.CheckBox()
        Me.Check石膏ボード考慮 = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.RadioＮ値計算２ = New System.Windows.Forms.RadioButton()
        Me.RadioＮ値計算１ = New System.Windows.Forms.RadioButton()
        Me.GroupBox41 = New System.Windows.Forms.GroupBox()
        Me.Button金物等Def = New System.Windows.Forms.Button()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Check仕様１有56超 = New System.Windows.Forms.CheckBox()
        Me.Check仕様１有56 = New System.Windows.Forms.CheckBox()
        Me.Check仕様１有47 = New System.Windows.Forms.CheckBox()
        Me.Check仕様１有37 = New System.Windows.Forms.CheckBox()
        Me.Check仕様１有28 = New System.Windows.Forms.CheckBox()
        Me.Check仕様１有18 = New System.Windows.Forms.CheckBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Text仕様１金物１１ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物１０ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物９ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物８ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物７ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物６ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物５ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物４ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物３ = New System.Windows.Forms.TextBox()
        Me.Text仕様１金物２ = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Text仕様１金物１ = New System.Windows.Forms.TextBox()
        Me.GroupBox73 = New System.Windows.Forms.GroupBox()
        Me.CheckＨＡＳＰ起動同時終了 = New System.Windows.Forms.CheckBox()
        Me.GroupBox72 = New System.Windows.Forms.GroupBox()
        Me.RadioＨＡＳＰ確認３ = New System.Windows.Forms.RadioButton()
        Me.RadioＨＡＳＰ確認２ = New System.Windows.Forms.RadioButton()
        Me.RadioＨＡＳＰ確認１ = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GridLineXRadio7 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio6 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio5 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio4 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio3 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio2 = New System.Windows.Forms.RadioButton()
        Me.GridLineXRadio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.GridLineYRadio7 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio6 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio5 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio4 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio3 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio2 = New System.Windows.Forms.RadioButton()
        Me.GridLineYRadio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Check部屋中グリッド印刷 = New System.Windows.Forms.CheckBox()
        Me.Checkグリッド表示 = New System.Windows.Forms.CheckBox()
        Me.Textグリッド寸法 = New System.Windows.Forms.TextBox()
        Me.Radioグリッド濃 = New System.Windows.Forms.RadioButton()
        Me.Radioグリッドやや濃 = New System.Windows.Forms.RadioButton()
        Me.Radioグリッドやや淡 = New System.Windows.Forms.RadioButton()
        Me.Radioグリッド淡 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Check許容偏心距離表示 = New System.Windows.Forms.CheckBox()
        Me.Check矢印操作 = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ScaleRadio4 = New System.Windows.Forms.RadioButton()
        Me.ScaleRadio3 = New System.Windows.Forms.RadioButton()
        Me.ScaleRadio2 = New System.Windows.Forms.RadioButton()
        Me.ScaleRadio1 = New System.Windows.Forms.RadioButton()
        Me.ScaleRadio0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text吸着距離 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Text作図誤差 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Radio原点右下 = New System.Windows.Forms.RadioButton()
        Me.Radio原点左下 = New System.Windows.Forms.RadioButton()
        Me.Radio原点右上 = New System.Windows.Forms.RadioButton()
        Me.Radio原点左上 = New System.Windows.Forms.RadioButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.ZoomRadio6 = New System.Windows.Forms.RadioButton()
        Me.ZoomRadio5 = New System.Windows.Forms.RadioButton()
        Me.ZoomRadio4 = New System.Windows.Forms.RadioButton()
        Me.ZoomRadio3 = New System.Windows.Forms.RadioButton()
        Me.ZoomRadio2 = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ScreenStandardRadio5 = New System.Windows.Forms.RadioButton()
        Me.ScreenStandardRadio4 = New System.Windows.Forms.RadioButton()
        Me.ScreenStandardRadio3 = New System.Windows.Forms.RadioButton()
        Me.ScreenStandardRadio2 = New System.Windows.Forms.RadioButton()
        Me.ScreenStandardRadio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Check壁色黒 = New System.Windows.Forms.CheckBox()
        Me.Check壁厚太く = New System.Windows.Forms.CheckBox()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Text表示座標 = New System.Windows.Forms.TextBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.RadioＭＳゴシック = New System.Windows.Forms.RadioButton()
        Me.MsMinchoRadio = New System.Windows.Forms.RadioButton()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.Check基礎仕様表示 = New System.Windows.Forms.CheckBox()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Text斜め壁誤差 = New System.Windows.Forms.TextBox()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.ContinuousWallUnder900CheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.Radio壁D = New System.Windows.Forms.RadioButton()
        Me.Radio壁C = New System.Windows.Forms.RadioButton()
        Me.Radio壁B = New System.Windows.Forms.RadioButton()
        Me.Radio壁A = New System.Windows.Forms.RadioButton()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Check任意形状割増 = New System.Windows.Forms.CheckBox()
        Me.Radio壁T = New System.Windows.Forms.RadioButton()
        Me.Radio壁S = New System.Windows.Forms.RadioButton()
        Me.Radio壁R = New System.Windows.Forms.RadioButton()
        Me.Radio壁Q = New System.Windows.Forms.RadioButton()
        Me.Radio壁P = New System.Windows.Forms.RadioButton()
        Me.Radio壁O = New System.Windows.Forms.RadioButton()
        Me.Radio壁N = New System.Windows.Forms.RadioButton()
        Me.Radio壁M = New System.Windows.Forms.RadioButton()
        Me.Radio壁L = New System.Windows.Forms.RadioButton()
        Me.Radio壁K = New System.Windows.Forms.RadioButton()
        Me.Radio壁J = New System.Windows.Forms.RadioButton()
        Me.Radio壁I = New System.Windows.Forms.RadioButton()
        Me.Radio壁H = New System.Windows.Forms.RadioButton()
        Me.Radio壁G = New System.Windows.Forms.RadioButton()
        Me.Radio壁F = New System.Windows.Forms.RadioButton()
        Me.Radio壁E = New System.Windows.Forms.RadioButton()
        Me.Text標準せん断力係数 = New System.Windows.Forms.TextBox()
        Me.Label672 = New System.Windows.Forms.Label()
        Me.Text建物地震地域係数 = New System.Windows.Forms.TextBox()
        Me.Label674 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.GroupBox42 = New System.Windows.Forms.GroupBox()
        Me.GroupBox44 = New System.Windows.Forms.GroupBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.RigidLow2YTextBox = New System.Windows.Forms.TextBox()
        Me.RigidLow2XTextBox = New System.Windows.Forms.TextBox()
        Me.RigidLow3YTextBox = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.RigidLow3XTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox43 = New System.Windows.Forms.GroupBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.RigidBase2YTextBox = New System.Windows.Forms.TextBox()
        Me.RigidBase2XTextBox = New System.Windows.Forms.TextBox()
        Me.RigidBase3YTextBox = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.RigidBase3XTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox65 = New System.Windows.Forms.GroupBox()
        Me.GroupBox68 = New System.Windows.Forms.GroupBox()
        Me.RadioDXFＤＲＡＣＡＤ = New System.Windows.Forms.RadioButton()
        Me.RadioDXFＣＡＤ一般 = New System.Windows.Forms.RadioButton()
        Me.GroupBox66 = New System.Windows.Forms.GroupBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.TextＤＸＦ柱幅 = New System.Windows.Forms.TextBox()
        Me.GroupBox71 = New System.Windows.Forms.GroupBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.TextＤＸＦ文字制限 = New System.Windows.Forms.TextBox()
        Me.GroupBox45 = New System.Windows.Forms.GroupBox()
        Me.Button設定 = New System.Windows.Forms.Button()
        Me.Buttonキャンセル = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.GroupBox75.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox37.SuspendLayout()
        Me.GroupBox77.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox39.SuspendLayout()
        Me.GroupBox79.SuspendLayout()
        Me.GroupBox80.SuspendLayout()
        Me.GroupBox81.SuspendLayout()
        Me.GroupBox40.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox38.SuspendLayout()
        Me.Group壁仕様算定.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.GroupBox73.SuspendLayout()
        Me.GroupBox72.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.GroupBox42.SuspendLayout()
        Me.GroupBox44.SuspendLayout()
        Me.GroupBox43.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox65.SuspendLayout()
        Me.GroupBox68.SuspendLayout()
        Me.GroupBox66.SuspendLayout()
        Me.GroupBox71.SuspendLayout()
        Me.GroupBox45.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox75
        '
        Me.GroupBox75.Controls.Add(Me.Label２階11)
        Me.GroupBox75.Controls.Add(Me.Label２階10)
        Me.GroupBox75.Controls.Add(Me.Label２階9)
        Me.GroupBox75.Controls.Add(Me.Label２階8)
        Me.GroupBox75.Controls.Add(Me.Label２階7)
        Me.GroupBox75.Controls.Add(Me.Label２階6)
        Me.GroupBox75.Controls.Add(Me.Label２階5)
        Me.GroupBox75.Controls.Add(Me.Label２階4)
        Me.GroupBox75.Controls.Add(Me.Label２階3)
        Me.GroupBox75.Controls.Add(Me.Label２階2)
        Me.GroupBox75.Controls.Add(Me.Label１階11)
        Me.GroupBox75.Controls.Add(Me.Label１階10)
        Me.GroupBox75.Controls.Add(Me.Label１階9)
        Me.GroupBox75.Controls.Add(Me.Label１階8)
        Me.GroupBox75.Controls.Add(Me.Label１階7)
        Me.GroupBox75.Controls.Add(Me.Label１階6)
        Me.GroupBox75.Controls.Add(Me.Label１階5)
        Me.GroupBox75.Controls.Add(Me.Label１階4)
        Me.GroupBox75.Controls.Add(Me.Label１階3)
        Me.GroupBox75.Controls.Add(Me.Label１階2)
        Me.GroupBox75.Controls.Add(Me.Label金物11)
        Me.GroupBox75.Controls.Add(Me.Label金物10)
        Me.GroupBox75.Controls.Add(Me.Label金物9)
        Me.GroupBox75.Controls.Add(Me.Label金物8)
        Me.GroupBox75.Controls.Add(Me.Label金物7)
        Me.GroupBox75.Controls.Add(Me.Label金物6)
        Me.GroupBox75.Controls.Add(Me.Label金物5)
        Me.GroupBox75.Controls.Add(Me.Label金物4)
        Me.GroupBox75.Controls.Add(Me.Label金物3)
        Me.GroupBox75.Controls.Add(Me.Label金物2)
        Me.GroupBox75.Controls.Add(Me.Label符号11)
        Me.GroupBox75.Controls.Add(Me.Label符号10)
        Me.GroupBox75.Controls.Add(Me.Label符号9)
        Me.GroupBox75.Controls.Add(Me.Label符号8)
        Me.GroupBox75.Controls.Add(Me.Label符号7)
        Me.GroupBox75.Controls.Add(Me.Label符号6)
        Me.GroupBox75.Controls.Add(Me.Label符号5)
        Me.GroupBox75.Controls.Add(Me.Label符号4)
        Me.GroupBox75.Controls.Add(Me.Label符号3)
        Me.GroupBox75.Controls.Add(Me.Label符号2)
        Me.GroupBox75.Controls.Add(Me.Floor2Label1)
        Me.GroupBox75.Controls.Add(Me.Floor1Label1)
        Me.GroupBox75.Controls.Add(Me.Label金物1)
        Me.GroupBox75.Controls.Add(Me.Label符号1)
        Me.GroupBox75.Controls.Add(Me.Label152)
        Me.GroupBox75.Controls.Add(Me.Label151)
        Me.GroupBox75.Controls.Add(Me.Label150)
        Me.GroupBox75.Controls.Add(Me.Label149)
        Me.GroupBox75.Controls.Add(Me.Label148)
        Me.GroupBox75.Controls.Add(Me.Label147)
        Me.GroupBox75.Controls.Add(Me.Label146)
        Me.GroupBox75.Controls.Add(Me.Label145)
        Me.GroupBox75.Controls.Add(Me.Label144)
        Me.GroupBox75.Controls.Add(Me.Label143)
        Me.GroupBox75.Controls.Add(Me.Label142)
        Me.GroupBox75.Controls.Add(Me.Label141)
        Me.GroupBox75.Controls.Add(Me.Label140)
        Me.GroupBox75.Controls.Add(Me.Label139)
        Me.GroupBox75.Controls.Add(Me.Label138)
        Me.GroupBox75.Controls.Add(Me.Label137)
        Me.GroupBox75.Controls.Add(Me.Label136)
        Me.GroupBox75.Controls.Add(Me.Label135)
        Me.GroupBox75.Controls.Add(Me.Label134)
        Me.GroupBox75.Controls.Add(Me.Label133)
        Me.GroupBox75.Controls.Add(Me.Label132)
        Me.GroupBox75.Controls.Add(Me.Label131)
        Me.GroupBox75.Controls.Add(Me.Label130)
        Me.GroupBox75.Controls.Add(Me.Label129)
        Me.GroupBox75.Controls.Add(Me.Label128)
        Me.GroupBox75.Controls.Add(Me.Label127)
        Me.GroupBox75.Controls.Add(Me.Label126)
        Me.GroupBox75.Controls.Add(Me.Label125)
        Me.GroupBox75.Location = New System.Drawing.Point(6, 386)
        Me.GroupBox75.Name = "GroupBox75"
        Me.GroupBox75.Size = New System.Drawing.Size(547, 130)
        Me.GroupBox75.Text = "75"
        '
        'Label２階11
        '
        Me.Label２階11.Location = New System.Drawing.Point(496, 68)
        Me.Label２階11.Name = "Label２階11"
        Me.Label２階11.Size = New System.Drawing.Size(47, 17)
        Me.Label２階11.Text = "２階11"
        '
        'Label２階10
        '
        Me.Label２階10.Location = New System.Drawing.Point(447, 68)
        Me.Label２階10.Name = "Label２階10"
        Me.Label２階10.Size = New System.Drawing.Size(47, 17)
        Me.Label２階10.Text = "２階10"
        '
        'Label２階9
        '
        Me.Label２階9.Location = New System.Drawing.Point(398, 68)
        Me.Label２階9.Name = "Label２階9"
        Me.Label２階9.Size = New System.Drawing.Size(47, 17)
        Me.Label２階9.Text = "２階9"
        '
        'Label２階8
        '
        Me.Label２階8.Location = New System.Drawing.Point(349, 68)
        Me.Label２階8.Name = "Label２階8"
        Me.Label２階8.Size = New System.Drawing.Size(47, 17)
        Me.Label２階8.Text = "２階8"
        '
        'Label２階7
        '
        Me.Label２階7.Location = New System.Drawing.Point(300, 68)
        Me.Label２階7.Name = "Label２階7"
        Me.Label２階7.Size = New System.Drawing.Size(47, 17)
        Me.Label２階7.Text = "２階7"
        '
        'Label２階6
        '
        Me.Label２階6.Location = New System.Drawing.Point(251, 68)
        Me.Label２階6.Name = "Label２階6"
        Me.Label２階6.Size = New System.Drawing.Size(47, 17)
        Me.Label２階6.Text = "２階6"
        '
        'Label２階5
        '
        Me.Label２階5.Location = New System.Drawing.Point(202, 68)
        Me.Label２階5.Name = "Label２階5"
        Me.Label２階5.Size = New System.Drawing.Size(47, 17)
        Me.Label２階5.Text = "２階5"
        '
        'Label２階4
        '
        Me.Label２階4.Location = New System.Drawing.Point(153, 68)
        Me.Label２階4.Name = "Label２階4"
        Me.Label２階4.Size = New System.Drawing.Size(47, 17)
        Me.Label２階4.Text = "２階4"
        '
        'Label２階3
        '
        Me.Label２階3.Location = New System.Drawing.Point(104, 68)
        Me.Label２階3.Name = "Label２階3"
        Me.Label２階3.Size = New System.Drawing.Size(47, 17)
        Me.Label２階3.Text = "２階3"
        '
        'Label２階2
        '
        Me.Label２階2.Location = New System.Drawing.Point(55, 68)
        Me.Label２階2.Name = "Label２階2"
        Me.Label２階2.Size = New System.Drawing.Size(47, 17)
        Me.Label２階2.Text = "２階2"
        '
        'Label１階11
        '
        Me.Label１階11.Location = New System.Drawing.Point(496, 50)
        Me.Label１階11.Name = "Label１階11"
        Me.Label１階11.Size = New System.Drawing.Size(47, 17)
        Me.Label１階11.Text = "１階11"
        '
        'Label１階10
        '
        Me.Label１階10.Location = New System.Drawing.Point(447, 50)
        Me.Label１階10.Name = "Label１階10"
        Me.Label１階10.Size = New System.Drawing.Size(47, 17)
        Me.Label１階10.Text = "１階10"
        '
        'Label１階9
        '
        Me.Label１階9.Location = New System.Drawing.Point(398, 50)
        Me.Label１階9.Name = "Label１階9"
        Me.Label１階9.Size = New System.Drawing.Size(47, 17)
        Me.Label１階9.Text = "１階9"
        '
        'Label１階8
        '
        Me.Label１階8.Location = New System.Drawing.Point(349, 50)
        Me.Label１階8.Name = "Label１階8"
        Me.Label１階8.Size = New System.Drawing.Size(47, 17)
        Me.Label１階8.Text = "１階8"
        '
        'Label１階7
        '
        Me.Label１階7.Location = New System.Drawing.Point(300, 50)
        Me.Label１階7.Name = "Label１階7"
        Me.Label１階7.Size = New System.Drawing.Size(47, 17)
        Me.Label１階7.Text = "１階7"
        '
        'Label１階6
        '
        Me.Label１階6.Location = New System.Drawing.Point(251, 50)
        Me.Label１階6.Name = "Label１階6"
        Me.Label１階6.Size = New System.Drawing.Size(47, 17)
        Me.Label１階6.Text = "１階6"
        '
        'Label１階5
        '
        Me.Label１階5.Location = New System.Drawing.Point(202, 50)
        Me.Label１階5.Name = "Label１階5"
        Me.Label１階5.Size = New System.Drawing.Size(47, 17)
        Me.Label１階5.Text = "１階5"
        '
        'Label１階4
        '
        Me.Label１階4.Location = New System.Drawing.Point(153, 50)
        Me.Label１階4.Name = "Label１階4"
        Me.Label１階4.Size = New System.Drawing.Size(47, 17)
        Me.Label１階4.Text = "１階4"
        '
        'Label１階3
        '
        Me.Label１階3.Location = New System.Drawing.Point(104, 50)
        Me.Label１階3.Name = "Label１階3"
        Me.Label１階3.Size = New System.Drawing.Size(47, 17)
        Me.Label１階3.Text = "１階3"
        '
        'Label１階2
        '
        Me.Label１階2.Location = New System.Drawing.Point(55, 50)
        Me.Label１階2.Name = "Label１階2"
        Me.Label１階2.Size = New System.Drawing.Size(47, 17)
        Me.Label１階2.Text = "１階2"
        '
        'Label金物11
        '
        Me.Label金物11.Location = New System.Drawing.Point(496, 32)
        Me.Label金物11.Name = "Label金物11"
        Me.Label金物11.Size = New System.Drawing.Size(47, 17)
        Me.Label金物11.Text = "金物11"
        '
        'Label金物10
        '
        Me.Label金物10.Location = New System.Drawing.Point(447, 32)
        Me.Label金物10.Name = "Label金物10"
        Me.Label金物10.Size = New System.Drawing.Size(47, 17)
        Me.Label金物10.Text = "金物10"
        '
        'Label金物9
        '
        Me.Label金物9.Location = New System.Drawing.Point(398, 32)
        Me.Label金物9.Name = "Label金物9"
        Me.Label金物9.Size = New System.Drawing.Size(47, 17)
        Me.Label金物9.Text = "金物9"
        '
        'Label金物8
        '
        Me.Label金物8.Location = New System.Drawing.Point(349, 32)
        Me.Label金物8.Name = "Label金物8"
        Me.Label金物8.Size = New System.Drawing.Size(47, 17)
        Me.Label金物8.Text = "金物8"
        '
        'Label金物7
        '
        Me.Label金物7.Location = New System.Drawing.Point(300, 32)
        Me.Label金物7.Name = "Label金物7"
        Me.Label金物7.Size = New System.Drawing.Size(47, 17)
        Me.Label金物7.Text = "金物7"
        '
        'Label金物6
        '
        Me.Label金物6.Location = New System.Drawing.Point(251, 32)
        Me.Label金物6.Name = "Label金物6"
        Me.Label金物6.Size = New System.Drawing.Size(47, 17)
        Me.Label金物6.Text = "金物6"
        '
        'Label金物5
        '
        Me.Label金物5.Location = New System.Drawing.Point(202, 32)
        Me.Label金物5.Name = "Label金物5"
        Me.Label金物5.Size = New System.Drawing.Size(47, 17)
        Me.Label金物5.Text = "金物5"
        '
        'Label金物4
        '
        Me.Label金物4.Location = New System.Drawing.Point(153, 32)
        Me.Label金物4.Name = "Label金物4"
        Me.Label金物4.Size = New System.Drawing.Size(47, 17)
        Me.Label金物4.Text = "金物4"
        '
        'Label金物3
        '
        Me.Label金物3.Location = New System.Drawing.Point(104, 32)
        Me.Label金物3.Name = "Label金物3"
        Me.Label金物3.Size = New System.Drawing.Size(47, 17)
        Me.Label金物3.Text = "金物3"
        '
        'Label金物2
        '
        Me.Label金物2.Location = New System.Drawing.Point(55, 32)
        Me.Label金物2.Name = "Label金物2"
        Me.Label金物2.Size = New System.Drawing.Size(47, 17)
        Me.Label金物2.Text = "金物2"
        '
        'Label符号11
        '
        Me.Label符号11.Location = New System.Drawing.Point(496, 14)
        Me.Label符号11.Name = "Label符号11"
        Me.Label符号11.Size = New System.Drawing.Size(47, 17)
        Me.Label符号11.Text = "符号11"
        '
        'Label符号10
        '
        Me.Label符号10.Location = New System.Drawing.Point(447, 14)
        Me.Label符号10.Name = "Label符号10"
        Me.Label符号10.Size = New System.Drawing.Size(47, 17)
        Me.Label符号10.Text = "符号10"
        '
        'Label符号9
        '
        Me.Label符号9.Location = New System.Drawing.Point(398, 14)
        Me.Label符号9.Name = "Label符号9"
        Me.Label符号9.Size = New System.Drawing.Size(47, 17)
        Me.Label符号9.Text = "符号9"
        '
        'Label符号8
        '
        Me.Label符号8.Location = New System.Drawing.Point(349, 14)
        Me.Label符号8.Name = "Label符号8"
        Me.Label符号8.Size = New System.Drawing.Size(47, 17)
        Me.Label符号8.Text = "符号8"
        '
        'Label符号7
        '
        Me.Label符号7.Location = New System.Drawing.Point(300, 14)
        Me.Label符号7.Name = "Label符号7"
        Me.Label符号7.Size = New System.Drawing.Size(47, 17)
        Me.Label符号7.Text = "符号7"
        '
        'Label符号6
        '
        Me.Label符号6.Location = New System.Drawing.Point(251, 14)
        Me.Label符号6.Name = "Label符号6"
        Me.Label符号6.Size = New System.Drawing.Size(47, 17)
        Me.Label符号6.Text = "符号6"
        '
        'Label符号5
        '
        Me.Label符号5.Location = New System.Drawing.Point(202, 14)
        Me.Label符号5.Name = "Label符号5"
        Me.Label符号5.Size = New System.Drawing.Size(47, 17)
        Me.Label符号5.Text = "符号5"
        '
        'Label符号4
        '
        Me.Label符号4.Location = New System.Drawing.Point(153, 14)
        Me.Label符号4.Name = "Label符号4"
        Me.Label符号4.Size = New System.Drawing.Size(47, 17)
        Me.Label符号4.Text = "符号4"
        '
        'Label符号3
        '
        Me.Label符号3.Location = New System.Drawing.Point(104, 14)
        Me.Label符号3.Name = "Label符号3"
        Me.Label符号3.Size = New System.Drawing.Size(47, 17)
        Me.Label符号3.Text = "符号3"
        '
        'Label符号2
        '
        Me.Label符号2.Location = New System.Drawing.Point(55, 14)
        Me.Label符号2.Name = "Label符号2"
        Me.Label符号2.Size = New System.Drawing.Size(47, 17)
        Me.Label符号2.Text = "符号2"
        '
        'Floor2Label1
        '
        Me.Floor2Label1.Location = New System.Drawing.Point(6, 68)
        Me.Floor2Label1.Name = "Floor2Label1"
        Me.Floor2Label1.Size = New System.Drawing.Size(47, 17)
        Me.Floor2Label1.Text = "Floor2Label1"
        '
        'Floor1Label1
        '
        Me.Floor1Label1.Location = New System.Drawing.Point(6, 50)
        Me.Floor1Label1.Name = "Floor1Label1"
        Me.Floor1Label1.Size = New System.Drawing.Size(47, 17)
        Me.Floor1Label1.Text = "Floor1Label1"
        '
        'Label金物1
        '
        Me.Label金物1.Location = New System.Drawing.Point(6, 32)
        Me.Label金物1.Name = "Label金物1"
        Me.Label金物1.Size = New System.Drawing.Size(47, 17)
        Me.Label金物1.Text = "金物1"
        '
        'Label符号1
        '
        Me.Label符号1.Location = New System.Drawing.Point(6, 14)
        Me.Label符号1.Name = "Label符号1"
        Me.Label符号1.Size = New System.Drawing.Size(47, 17)
        Me.Label符号1.Text = "符号1"
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(153, 90)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(20, 17)
        Me.Label152.Text = "152"
        '
        'Label151
        '
        Me.Label151.Location = New System.Drawing.Point(176, 90)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(20, 17)
        Me.Label151.Text = "151"
        '
        'Label150
        '
        Me.Label150.Location = New System.Drawing.Point(199, 90)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(20, 17)
        Me.Label150.Text = "150"
        '
        'Label149
        '
        Me.Label149.Location = New System.Drawing.Point(222, 90)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(20, 17)
        Me.Label149.Text = "149"
        '
        'Label148
        '
        Me.Label148.Location = New System.Drawing.Point(245, 90)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(20, 17)
        Me.Label148.Text = "148"
        '
        'Label147
        '
        Me.Label147.Location = New System.Drawing.Point(268, 90)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(20, 17)
        Me.Label147.Text = "147"
        '
        'Label146
        '
        Me.Label146.Location = New System.Drawing.Point(291, 90)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(20, 17)
        Me.Label146.Text = "146"
        '
        'Label145
        '
        Me.Label145.Location = New System.Drawing.Point(314, 90)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(20, 17)
        Me.Label145.Text = "145"
        '
        'Label144
        '
        Me.Label144.Location = New System.Drawing.Point(337, 90)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(20, 17)
        Me.Label144.Text = "144"
        '
        'Label143
        '
        Me.Label143.Location = New System.Drawing.Point(360, 90)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(20, 17)
        Me.Label143.Text = "143"
        '
        'Label142
        '
        Me.Label142.Location = New System.Drawing.Point(383, 90)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(20, 17)
        Me.Label142.Text = "142"
        '
        'Label141
        '
        Me.Label141.Location = New System.Drawing.Point(406, 90)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(20, 17)
        Me.Label141.Text = "141"
        '
        'Label140
        '
        Me.Label140.Location = New System.Drawing.Point(429, 90)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(20, 17)
        Me.Label140.Text = "140"
        '
        'Label139
        '
        Me.Label139.Location = New System.Drawing.Point(452, 90)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(20, 17)
        Me.Label139.Text = "139"
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(475, 90)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(20, 17)
        Me.Label138.Text = "138"
        '
        'Label137
        '
        Me.Label137.Location = New System.Drawing.Point(498, 90)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(20, 17)
        Me.Label137.Text = "137"
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(521, 90)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(20, 17)
        Me.Label136.Text = "136"
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(6, 106)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(20, 17)
        Me.Label135.Text = "135"
        '
        'Label134
        '
        Me.Label134.Location = New System.Drawing.Point(29, 106)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(20, 17)
        Me.Label134.Text = "134"
        '
        'Label133
        '
        Me.Label133.Location = New System.Drawing.Point(52, 106)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(20, 17)
        Me.Label133.Text = "133"
        '
        'Label132
        '
        Me.Label132.Location = New System.Drawing.Point(75, 106)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(20, 17)
        Me.Label132.Text = "132"
        '
        'Label131
        '
        Me.Label131.Location = New System.Drawing.Point(98, 106)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(20, 17)
        Me.Label131.Text = "131"
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(121, 106)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(20, 17)
        Me.Label130.Text = "130"
        '
        'Label129
        '
        Me.Label129.Location = New System.Drawing.Point(144, 106)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(20, 17)
        Me.Label129.Text = "129"
        '
        'Label128
        '
        Me.Label128.Location = New System.Drawing.Point(167, 106)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(20, 17)
        Me.Label128.Text = "128"
        '
        'Label127
        '
        Me.Label127.Location = New System.Drawing.Point(190, 106)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(20, 17)
        Me.Label127.Text = "127"
        '
        'Label126
        '
        Me.Label126.Location = New System.Drawing.Point(213, 106)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(20, 17)
        Me.Label126.Text = "126"
        '
        'Label125
        '
        Me.Label125.Location = New System.Drawing.Point(236, 106)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(20, 17)
        Me.Label125.Text = "125"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(541, 380)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox29)
        Me.TabPage1.Controls.Add(Me.GroupBox31)
        Me.TabPage1.Controls.Add(Me.GroupBox20)
        Me.TabPage1.Controls.Add(Me.GroupBox19)
        Me.TabPage1.Controls.Add(Me.GroupBox25)
        Me.TabPage1.Controls.Add(Me.GroupBox32)
        Me.TabPage1.Controls.Add(Me.GroupBox34)
        Me.TabPage1.Controls.Add(Me.GroupBox37)
        Me.TabPage1.Controls.Add(Me.GroupBox77)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox39)
        Me.TabPage1.Controls.Add(Me.GroupBox79)
        Me.TabPage1.Controls.Add(Me.GroupBox80)
        Me.TabPage1.Controls.Add(Me.GroupBox81)
        Me.TabPage1.Controls.Add(Me.GroupBox40)
        Me.TabPage1.Controls.Add(Me.GroupBox22)
        Me.TabPage1.Controls.Add(Me.GroupBox18)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.Label29)
        Me.GroupBox29.Controls.Add(Me.Label28)
        Me.GroupBox29.Controls.Add(Me.Radio壁倍率変換２)
        Me.GroupBox29.Controls.Add(Me.Radio壁倍率変換１)
        Me.GroupBox29.Controls.Add(Me.Label38)
        Me.GroupBox29.Controls.Add(Me.Label37)
        Me.GroupBox29.Controls.Add(Me.Label36)
        Me.GroupBox29.Controls.Add(Me.Label35)
        Me.GroupBox29.Controls.Add(Me.Label34)
        Me.GroupBox29.Controls.Add(Me.Label33)
        Me.GroupBox29.Controls.Add(Me.Label32)
        Me.GroupBox29.Controls.Add(Me.Label31)
        Me.GroupBox29.Controls.Add(Me.Label30)
        Me.GroupBox29.Controls.Add(Me.Label39)
        Me.GroupBox29.Controls.Add(Me.Check壁倍率３位)
        Me.GroupBox29.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(246, 57)
        Me.GroupBox29.Text = "29"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(6, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(14, 13)
        Me.Label29.Text = "29"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(23, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(14, 13)
        Me.Label28.Text = "28"
        '
        'Radio壁倍率変換２
        '
        Me.Radio壁倍率変換２.Location = New System.Drawing.Point(40, 16)
        Me.Radio壁倍率変換２.Name = "Radio壁倍率変換２"
        Me.Radio壁倍率変換２.Size = New System.Drawing.Size(90, 16)
        Me.Radio壁倍率変換２.Text = "壁倍率変換２"
        '
        'Radio壁倍率変換１
        '
        Me.Radio壁倍率変換１.Location = New System.Drawing.Point(133, 16)
        Me.Radio壁倍率変換１.Name = "Radio壁倍率変換１"
        Me.Radio壁倍率変換１.Size = New System.Drawing.Size(90, 16)
        Me.Radio壁倍率変換１.Text = "壁倍率変換１"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(226, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 13)
        Me.Label38.Text = "38"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 35)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 13)
        Me.Label37.Text = "37"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(23, 35)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(14, 13)
        Me.Label36.Text = "36"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(40, 35)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(14, 13)
        Me.Label35.Text = "35"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(57, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(14, 13)
        Me.Label34.Text = "34"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(74, 35)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 13)
        Me.Label33.Text = "33"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(91, 35)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(14, 13)
        Me.Label32.Text = "32"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(108, 35)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(14, 13)
        Me.Label31.Text = "31"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(125, 35)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(14, 13)
        Me.Label30.Text = "30"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(142, 35)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(14, 13)
        Me.Label39.Text = "39"
        '
        'Check壁倍率３位
        '
        Me.Check壁倍率３位.Location = New System.Drawing.Point(159, 35)
        Me.Check壁倍率３位.Name = "Check壁倍率３位"
        Me.Check壁倍率３位.Size = New System.Drawing.Size(78, 16)
        Me.Check壁倍率３位.Text = "壁倍率３位"
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.Check出力WEE)
        Me.GroupBox31.Location = New System.Drawing.Point(255, 6)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(72, 38)
        Me.GroupBox31.Text = "31"
        '
        'Check出力WEE
        '
        Me.Check出力WEE.Location = New System.Drawing.Point(6, 16)
        Me.Check出力WEE.Name = "Check出力WEE"
        Me.Check出力WEE.Size = New System.Drawing.Size(60, 16)
        Me.Check出力WEE.Text = "出力WEE"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.CheckＢａｌ印刷方法)
        Me.GroupBox20.Location = New System.Drawing.Point(330, 6)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(114, 38)
        Me.GroupBox20.Text = "20"
        '
        'CheckＢａｌ印刷方法
        '
        Me.CheckＢａｌ印刷方法.Location = New System.Drawing.Point(6, 16)
        Me.CheckＢａｌ印刷方法.Name = "CheckＢａｌ印刷方法"
        Me.CheckＢａｌ印刷方法.Size = New System.Drawing.Size(102, 16)
        Me.CheckＢａｌ印刷方法.Text = "Ｂａｌ印刷方法"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Check日時印刷)
        Me.GroupBox19.Location = New System.Drawing.Point(447, 6)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(78, 38)
        Me.GroupBox19.Text = "19"
        '
        'Check日時印刷
        '
        Me.Check日時印刷.Location = New System.Drawing.Point(6, 16)
        Me.Check日時印刷.Name = "Check日時印刷"
        Me.Check日時印刷.Size = New System.Drawing.Size(66, 16)
        Me.Check日時印刷.Text = "日時印刷"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Radio日付印刷)
        Me.GroupBox25.Controls.Add(Me.Radio日時印刷)
        Me.GroupBox25.Location = New System.Drawing.Point(6, 66)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(147, 38)
        Me.GroupBox25.Text = "25"
        '
        'Radio日付印刷
        '
        Me.Radio日付印刷.Location = New System.Drawing.Point(6, 16)
        Me.Radio日付印刷.Name = "Radio日付印刷"
        Me.Radio日付印刷.Size = New System.Drawing.Size(66, 16)
        Me.Radio日付印刷.Text = "日付印刷"
        Me.Radio日付印刷.Tag = 2
        '
        'Radio日時印刷
        '
        Me.Radio日時印刷.Location = New System.Drawing.Point(75, 16)
        Me.Radio日時印刷.Name = "Radio日時印刷"
        Me.Radio日時印刷.Size = New System.Drawing.Size(66, 16)
        Me.Radio日時印刷.Text = "日時印刷"
        Me.Radio日時印刷.Tag = 1
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.Button1)
        Me.GroupBox32.Controls.Add(Me.Text壁内法１階)
        Me.GroupBox32.Controls.Add(Me.Text壁内法２階)
        Me.GroupBox32.Controls.Add(Me.Label40)
        Me.GroupBox32.Controls.Add(Me.Label44)
        Me.GroupBox32.Controls.Add(Me.Text壁内法３階)
        Me.GroupBox32.Location = New System.Drawing.Point(156, 66)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(228, 45)
        Me.GroupBox32.Text = "32"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.Text = "1"
        '
        'Text壁内法１階
        '
        Me.Text壁内法１階.Location = New System.Drawing.Point(32, 16)
        Me.Text壁内法１階.Name = "Text壁内法１階"
        Me.Text壁内法１階.Size = New System.Drawing.Size(50, 19)
        '
        'Text壁内法２階
        '
        Me.Text壁内法２階.Location = New System.Drawing.Point(85, 16)
        Me.Text壁内法２階.Name = "Text壁内法２階"
        Me.Text壁内法２階.Size = New System.Drawing.Size(50, 19)
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(138, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(14, 13)
        Me.Label40.Text = "40"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(155, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(14, 13)
        Me.Label44.Text = "44"
        '
        'Text壁内法３階
        '
        Me.Text壁内法３階.Location = New System.Drawing.Point(172, 16)
        Me.Text壁内法３階.Name = "Text壁内法３階"
        Me.Text壁内法３階.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.Check精密劣化低減)
        Me.GroupBox34.Location = New System.Drawing.Point(387, 66)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(102, 38)
        Me.GroupBox34.Text = "34"
        '
        'Check精密劣化低減
        '
        Me.Check精密劣化低減.Location = New System.Drawing.Point(6, 16)
        Me.Check精密劣化低減.Name = "Check精密劣化低減"
        Me.Check精密劣化低減.Size = New System.Drawing.Size(90, 16)
        Me.Check精密劣化低減.Text = "精密劣化低減"
        '
        'GroupBox37
        '
        Me.GroupBox37.Controls.Add(Me.Check精算法表31)
        Me.GroupBox37.Location = New System.Drawing.Point(6, 114)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(90, 38)
        Me.GroupBox37.Text = "37"
        '
        'Check精算法表31
        '
        Me.Check精算法表31.Location = New System.Drawing.Point(6, 16)
        Me.Check精算法表31.Name = "Check精算法表31"
        Me.Check精算法表31.Size = New System.Drawing.Size(78, 16)
        Me.Check精算法表31.Text = "精算法表31"
        '
        'GroupBox77
        '
        Me.GroupBox77.Controls.Add(Me.Check斜め表示)
        Me.GroupBox77.Location = New System.Drawing.Point(99, 114)
        Me.GroupBox77.Name = "GroupBox77"
        Me.GroupBox77.Size = New System.Drawing.Size(78, 38)
        Me.GroupBox77.Text = "77"
        '
        'Check斜め表示
        '
        Me.Check斜め表示.Location = New System.Drawing.Point(6, 16)
        Me.Check斜め表示.Name = "Check斜め表示"
        Me.Check斜め表示.Size = New System.Drawing.Size(66, 16)
        Me.Check斜め表示.Text = "斜め表示"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Controls.Add(Me.Label7)
        Me.GroupBox9.Controls.Add(Me.Label6)
        Me.GroupBox9.Controls.Add(Me.Label5)
        Me.GroupBox9.Controls.Add(Me.Text制震分割)
        Me.GroupBox9.Controls.Add(Me.Text制震幅)
        Me.GroupBox9.Controls.Add(Me.Text制震高)
        Me.GroupBox9.Controls.Add(Me.Text制震基点)
        Me.GroupBox9.Location = New System.Drawing.Point(180, 114)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(239, 63)
        Me.GroupBox9.Text = "9"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 13)
        Me.Label15.Text = "15"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(23, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 13)
        Me.Label14.Text = "14"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(40, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 13)
        Me.Label13.Text = "13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(57, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 13)
        Me.Label12.Text = "12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(74, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 13)
        Me.Label11.Text = "11"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(91, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.Text = "10"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(108, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 13)
        Me.Label9.Text = "9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(123, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 13)
        Me.Label8.Text = "8"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(138, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.Text = "7"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(153, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.Text = "6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(168, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.Text = "5"
        '
        'Text制震分割
        '
        Me.Text制震分割.Location = New System.Drawing.Point(183, 16)
        Me.Text制震分割.Name = "Text制震分割"
        Me.Text制震分割.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震幅
        '
        Me.Text制震幅.Location = New System.Drawing.Point(6, 38)
        Me.Text制震幅.Name = "Text制震幅"
        Me.Text制震幅.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震高
        '
        Me.Text制震高.Location = New System.Drawing.Point(59, 38)
        Me.Text制震高.Name = "Text制震高"
        Me.Text制震高.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震基点
        '
        Me.Text制震基点.Location = New System.Drawing.Point(112, 38)
        Me.Text制震基点.Name = "Text制震基点"
        Me.Text制震基点.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox39
        '
        Me.GroupBox39.Controls.Add(Me.Label23)
        Me.GroupBox39.Controls.Add(Me.Check保存方法変更)
        Me.GroupBox39.Controls.Add(Me.Check保存方式変更)
        Me.GroupBox39.Controls.Add(Me.CheckFile保存方法)
        Me.GroupBox39.Location = New System.Drawing.Point(6, 180)
        Me.GroupBox39.Name = "GroupBox39"
        Me.GroupBox39.Size = New System.Drawing.Size(212, 57)
        Me.GroupBox39.Text = "39"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 13)
        Me.Label23.Text = "23"
        '
        'Check保存方法変更
        '
        Me.Check保存方法変更.Location = New System.Drawing.Point(23, 16)
        Me.Check保存方法変更.Name = "Check保存方法変更"
        Me.Check保存方法変更.Size = New System.Drawing.Size(90, 16)
        Me.Check保存方法変更.Text = "保存方法変更"
        '
        'Check保存方式変更
        '
        Me.Check保存方式変更.Location = New System.Drawing.Point(116, 16)
        Me.Check保存方式変更.Name = "Check保存方式変更"
        Me.Check保存方式変更.Size = New System.Drawing.Size(90, 16)
        Me.Check保存方式変更.Text = "保存方式変更"
        '
        'CheckFile保存方法
        '
        Me.CheckFile保存方法.Location = New System.Drawing.Point(6, 35)
        Me.CheckFile保存方法.Name = "CheckFile保存方法"
        Me.CheckFile保存方法.Size = New System.Drawing.Size(90, 16)
        Me.CheckFile保存方法.Text = "File保存方法"
        '
        'GroupBox79
        '
        Me.GroupBox79.Controls.Add(Me.サブパネル表示Check)
        Me.GroupBox79.Location = New System.Drawing.Point(221, 180)
        Me.GroupBox79.Name = "GroupBox79"
        Me.GroupBox79.Size = New System.Drawing.Size(114, 38)
        Me.GroupBox79.Text = "79"
        '
        'サブパネル表示Check
        '
        Me.サブパネル表示Check.Location = New System.Drawing.Point(6, 16)
        Me.サブパネル表示Check.Name = "サブパネル表示Check"
        Me.サブパネル表示Check.Size = New System.Drawing.Size(102, 16)
        Me.サブパネル表示Check.Text = "サブパネル表示"
        '
        'GroupBox80
        '
        Me.GroupBox80.Controls.Add(Me.Check室名リスト行間)
        Me.GroupBox80.Controls.Add(Me.Radio文字6)
        Me.GroupBox80.Controls.Add(Me.Radio文字4)
        Me.GroupBox80.Controls.Add(Me.Radio文字5)
        Me.GroupBox80.Controls.Add(Me.Radio文字3)
        Me.GroupBox80.Location = New System.Drawing.Point(6, 240)
        Me.GroupBox80.Name = "GroupBox80"
        Me.GroupBox80.Size = New System.Drawing.Size(222, 38)
        Me.GroupBox80.Text = "80"
        '
        'Check室名リスト行間
        '
        Me.Check室名リスト行間.Location = New System.Drawing.Point(6, 16)
        Me.Check室名リスト行間.Name = "Check室名リスト行間"
        Me.Check室名リスト行間.Size = New System.Drawing.Size(102, 16)
        Me.Check室名リスト行間.Text = "室名リスト行間"
        '
        'Radio文字6
        '
        Me.Radio文字6.Location = New System.Drawing.Point(111, 16)
        Me.Radio文字6.Name = "Radio文字6"
        Me.Radio文字6.Size = New System.Drawing.Size(24, 16)
        Me.Radio文字6.Text = "6"
        Me.Radio文字6.Tag = 6
        '
        'Radio文字4
        '
        Me.Radio文字4.Location = New System.Drawing.Point(138, 16)
        Me.Radio文字4.Name = "Radio文字4"
        Me.Radio文字4.Size = New System.Drawing.Size(24, 16)
        Me.Radio文字4.Text = "4"
        Me.Radio文字4.Tag = 4
        '
        'Radio文字5
        '
        Me.Radio文字5.Location = New System.Drawing.Point(165, 16)
        Me.Radio文字5.Name = "Radio文字5"
        Me.Radio文字5.Size = New System.Drawing.Size(24, 16)
        Me.Radio文字5.Text = "5"
        Me.Radio文字5.Tag = 5
        '
        'Radio文字3
        '
        Me.Radio文字3.Location = New System.Drawing.Point(192, 16)
        Me.Radio文字3.Name = "Radio文字3"
        Me.Radio文字3.Size = New System.Drawing.Size(24, 16)
        Me.Radio文字3.Text = "3"
        Me.Radio文字3.Tag = 3
        '
        'GroupBox81
        '
        Me.GroupBox81.Controls.Add(Me.Radio表示5)
        Me.GroupBox81.Controls.Add(Me.Radio表示4)
        Me.GroupBox81.Controls.Add(Me.Radio表示3)
        Me.GroupBox81.Controls.Add(Me.Radio表示2)
        Me.GroupBox81.Controls.Add(Me.Radio表示1)
        Me.GroupBox81.Controls.Add(Me.Check視認性向上)
        Me.GroupBox81.Location = New System.Drawing.Point(231, 240)
        Me.GroupBox81.Name = "GroupBox81"
        Me.GroupBox81.Size = New System.Drawing.Size(225, 38)
        Me.GroupBox81.Text = "81"
        '
        'Radio表示5
        '
        Me.Radio表示5.Location = New System.Drawing.Point(6, 16)
        Me.Radio表示5.Name = "Radio表示5"
        Me.Radio表示5.Size = New System.Drawing.Size(24, 16)
        Me.Radio表示5.Text = "5"
        Me.Radio表示5.Tag = 5
        '
        'Radio表示4
        '
        Me.Radio表示4.Location = New System.Drawing.Point(33, 16)
        Me.Radio表示4.Name = "Radio表示4"
        Me.Radio表示4.Size = New System.Drawing.Size(24, 16)
        Me.Radio表示4.Text = "4"
        Me.Radio表示4.Tag = 4
        '
        'Radio表示3
        '
        Me.Radio表示3.Location = New System.Drawing.Point(60, 16)
        Me.Radio表示3.Name = "Radio表示3"
        Me.Radio表示3.Size = New System.Drawing.Size(24, 16)
        Me.Radio表示3.Text = "3"
        Me.Radio表示3.Tag = 3
        '
        'Radio表示2
        '
        Me.Radio表示2.Location = New System.Drawing.Point(87, 16)
        Me.Radio表示2.Name = "Radio表示2"
        Me.Radio表示2.Size = New System.Drawing.Size(24, 16)
        Me.Radio表示2.Text = "2"
        Me.Radio表示2.Tag = 2
        '
        'Radio表示1
        '
        Me.Radio表示1.Location = New System.Drawing.Point(114, 16)
        Me.Radio表示1.Name = "Radio表示1"
        Me.Radio表示1.Size = New System.Drawing.Size(24, 16)
        Me.Radio表示1.Text = "1"
        Me.Radio表示1.Tag = 1
        '
        'Check視認性向上
        '
        Me.Check視認性向上.Location = New System.Drawing.Point(141, 16)
        Me.Check視認性向上.Name = "Check視認性向上"
        Me.Check視認性向上.Size = New System.Drawing.Size(78, 16)
        Me.Check視認性向上.Text = "視認性向上"
        '
        'GroupBox40
        '
        Me.GroupBox40.Controls.Add(Me.CheckＹ方向表示)
        Me.GroupBox40.Controls.Add(Me.Check壁長桁数変更)
        Me.GroupBox40.Location = New System.Drawing.Point(6, 281)
        Me.GroupBox40.Name = "GroupBox40"
        Me.GroupBox40.Size = New System.Drawing.Size(183, 38)
        Me.GroupBox40.Text = "40"
        '
        'CheckＹ方向表示
        '
        Me.CheckＹ方向表示.Location = New System.Drawing.Point(6, 16)
        Me.CheckＹ方向表示.Name = "CheckＹ方向表示"
        Me.CheckＹ方向表示.Size = New System.Drawing.Size(78, 16)
        Me.CheckＹ方向表示.Text = "Ｙ方向表示"
        '
        'Check壁長桁数変更
        '
        Me.Check壁長桁数変更.Location = New System.Drawing.Point(87, 16)
        Me.Check壁長桁数変更.Name = "Check壁長桁数変更"
        Me.Check壁長桁数変更.Size = New System.Drawing.Size(90, 16)
        Me.Check壁長桁数変更.Text = "壁長桁数変更"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Button関連付解除)
        Me.GroupBox22.Controls.Add(Me.Button関連付設定)
        Me.GroupBox22.Location = New System.Drawing.Point(192, 281)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(163, 45)
        Me.GroupBox22.Text = "22"
        '
        'Button関連付解除
        '
        Me.Button関連付解除.Location = New System.Drawing.Point(6, 16)
        Me.Button関連付解除.Name = "Button関連付解除"
        Me.Button関連付解除.Size = New System.Drawing.Size(74, 23)
        Me.Button関連付解除.Text = "関連付解除"
        '
        'Button関連付設定
        '
        Me.Button関連付設定.Location = New System.Drawing.Point(83, 16)
        Me.Button関連付設定.Name = "Button関連付設定"
        Me.Button関連付設定.Size = New System.Drawing.Size(74, 23)
        Me.Button関連付設定.Text = "関連付設定"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Checkプリンター設定)
        Me.GroupBox18.Controls.Add(Me.Label18)
        Me.GroupBox18.Location = New System.Drawing.Point(358, 281)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(131, 38)
        Me.GroupBox18.Text = "18"
        '
        'Checkプリンター設定
        '
        Me.Checkプリンター設定.Location = New System.Drawing.Point(6, 16)
        Me.Checkプリンター設定.Name = "Checkプリンター設定"
        Me.Checkプリンター設定.Size = New System.Drawing.Size(102, 16)
        Me.Checkプリンター設定.Text = "プリンター設定"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(111, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 13)
        Me.Label18.Text = "18"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox17)
        Me.TabPage2.Controls.Add(Me.GroupBox16)
        Me.TabPage2.Controls.Add(Me.GroupBox15)
        Me.TabPage2.Controls.Add(Me.GroupBox14)
        Me.TabPage2.Controls.Add(Me.GroupBox30)
        Me.TabPage2.Controls.Add(Me.GroupBox26)
        Me.TabPage2.Controls.Add(Me.GroupBox38)
        Me.TabPage2.Controls.Add(Me.GroupBox41)
        Me.TabPage2.Controls.Add(Me.GroupBox73)
        Me.TabPage2.Controls.Add(Me.GroupBox72)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Comboプリンター)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(132, 42)
        Me.GroupBox17.Text = "17"
        '
        'Comboプリンター
        '
        Me.Comboプリンター.Location = New System.Drawing.Point(6, 16)
        Me.Comboプリンター.Name = "Comboプリンター"
        Me.Comboプリンター.Size = New System.Drawing.Size(120, 20)
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Check床重複)
        Me.GroupBox16.Location = New System.Drawing.Point(141, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(66, 38)
        Me.GroupBox16.Text = "16"
        '
        'Check床重複
        '
        Me.Check床重複.Location = New System.Drawing.Point(6, 16)
        Me.Check床重複.Name = "Check床重複"
        Me.Check床重複.Size = New System.Drawing.Size(54, 16)
        Me.Check床重複.Text = "床重複"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label17)
        Me.GroupBox15.Controls.Add(Me.Label16)
        Me.GroupBox15.Controls.Add(Me.Text自動保存時間)
        Me.GroupBox15.Controls.Add(Me.Check自動保存)
        Me.GroupBox15.Location = New System.Drawing.Point(210, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(165, 41)
        Me.GroupBox15.Text = "15"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(14, 13)
        Me.Label17.Text = "17"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(23, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 13)
        Me.Label16.Text = "16"
        '
        'Text自動保存時間
        '
        Me.Text自動保存時間.Location = New System.Drawing.Point(40, 16)
        Me.Text自動保存時間.Name = "Text自動保存時間"
        Me.Text自動保存時間.Size = New System.Drawing.Size(50, 19)
        '
        'Check自動保存
        '
        Me.Check自動保存.Location = New System.Drawing.Point(93, 16)
        Me.Check自動保存.Name = "Check自動保存"
        Me.Check自動保存.Size = New System.Drawing.Size(66, 16)
        Me.Check自動保存.Text = "自動保存"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Checkフォームタイトル)
        Me.GroupBox14.Location = New System.Drawing.Point(378, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(126, 38)
        Me.GroupBox14.Text = "14"
        '
        'Checkフォームタイトル
        '
        Me.Checkフォームタイトル.Location = New System.Drawing.Point(6, 16)
        Me.Checkフォームタイトル.Name = "Checkフォームタイトル"
        Me.Checkフォームタイトル.Size = New System.Drawing.Size(114, 16)
        Me.Checkフォームタイトル.Text = "フォームタイトル"
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.Check精密有開口)
        Me.GroupBox30.Location = New System.Drawing.Point(6, 51)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(90, 38)
        Me.GroupBox30.Text = "30"
        '
        'Check精密有開口
        '
        Me.Check精密有開口.Location = New System.Drawing.Point(6, 16)
        Me.Check精密有開口.Name = "Check精密有開口"
        Me.Check精密有開口.Size = New System.Drawing.Size(78, 16)
        Me.Check精密有開口.Text = "精密有開口"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label26)
        Me.GroupBox26.Controls.Add(Me.Check壁位置階数)
        Me.GroupBox26.Location = New System.Drawing.Point(99, 51)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(107, 38)
        Me.GroupBox26.Text = "26"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(14, 13)
        Me.Label26.Text = "26"
        '
        'Check壁位置階数
        '
        Me.Check壁位置階数.Location = New System.Drawing.Point(23, 16)
        Me.Check壁位置階数.Name = "Check壁位置階数"
        Me.Check壁位置階数.Size = New System.Drawing.Size(78, 16)
        Me.Check壁位置階数.Text = "壁位置階数"
        '
        'GroupBox38
        '
        Me.GroupBox38.Controls.Add(Me.Group壁仕様算定)
        Me.GroupBox38.Controls.Add(Me.RadioＮ値計算２)
        Me.GroupBox38.Controls.Add(Me.RadioＮ値計算１)
        Me.GroupBox38.Location = New System.Drawing.Point(209, 51)
        Me.GroupBox38.Name = "GroupBox38"
        Me.GroupBox38.Size = New System.Drawing.Size(260, 79)
        Me.GroupBox38.Text = "38"
        '
        'Group壁仕様算定
        '
        Me.Group壁仕様算定.Controls.Add(Me.Checkその他ボード考慮)
        Me.Group壁仕様算定.Controls.Add(Me.Check石膏ボード考慮)
        Me.Group壁仕様算定.Controls.Add(Me.Label48)
        Me.Group壁仕様算定.Location = New System.Drawing.Point(6, 16)
        Me.Group壁仕様算定.Name = "Group壁仕様算定"
        Me.Group壁仕様算定.Size = New System.Drawing.Size(248, 38)
        Me.Group壁仕様算定.Text = "壁仕様算定"
        '
        'Checkその他ボード考慮
        '
        Me.Checkその他ボード考慮.Location = New System.Drawing.Point(6, 16)
        Me.Checkその他ボード考慮.Name = "Checkその他ボード考慮"
        Me.Checkその他ボード考慮.Size = New System.Drawing.Size(114, 16)
        Me.Checkその他ボード考慮.Text = "その他ボード考慮"
        '
        'Check石膏ボード考慮
        '
        Me.Check石膏ボード考慮.Location = New System.Drawing.Point(123, 16)
        Me.Check石膏ボード考慮.Name = "Check石膏ボード考慮"
        Me.Check石膏ボード考慮.Size = New System.Drawing.Size(102, 16)
        Me.Check石膏ボード考慮.Text = "石膏ボード考慮"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(228, 16)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(14, 13)
        Me.Label48.Text = "48"
        '
        'RadioＮ値計算２
        '
        Me.RadioＮ値計算２.Location = New System.Drawing.Point(6, 57)
        Me.RadioＮ値計算２.Name = "RadioＮ値計算２"
        Me.RadioＮ値計算２.Size = New System.Drawing.Size(78, 16)
        Me.RadioＮ値計算２.Text = "Ｎ値計算２"
        Me.RadioＮ値計算２.Tag = 2
        '
        'RadioＮ値計算１
        '
        Me.RadioＮ値計算１.Location = New System.Drawing.Point(87, 57)
        Me.RadioＮ値計算１.Name = "RadioＮ値計算１"
        Me.RadioＮ値計算１.Size = New System.Drawing.Size(78, 16)
        Me.RadioＮ値計算１.Text = "Ｎ値計算１"
        Me.RadioＮ値計算１.Tag = 1
        '
        'GroupBox41
        '
        Me.GroupBox41.Controls.Add(Me.Button金物等Def)
        Me.GroupBox41.Controls.Add(Me.Label77)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有56超)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有56)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有47)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有37)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有28)
        Me.GroupBox41.Controls.Add(Me.Check仕様１有18)
        Me.GroupBox41.Controls.Add(Me.Label76)
        Me.GroupBox41.Controls.Add(Me.Label75)
        Me.GroupBox41.Controls.Add(Me.Label74)
        Me.GroupBox41.Controls.Add(Me.Label73)
        Me.GroupBox41.Controls.Add(Me.Label72)
        Me.GroupBox41.Controls.Add(Me.Label71)
        Me.GroupBox41.Controls.Add(Me.Label70)
        Me.GroupBox41.Controls.Add(Me.Label69)
        Me.GroupBox41.Controls.Add(Me.Label68)
        Me.GroupBox41.Controls.Add(Me.Label67)
        Me.GroupBox41.Controls.Add(Me.Label66)
        Me.GroupBox41.Controls.Add(Me.Label65)
        Me.GroupBox41.Controls.Add(Me.Label64)
        Me.GroupBox41.Controls.Add(Me.Label63)
        Me.GroupBox41.Controls.Add(Me.Label62)
        Me.GroupBox41.Controls.Add(Me.Label61)
        Me.GroupBox41.Controls.Add(Me.Label60)
        Me.GroupBox41.Controls.Add(Me.Label59)
        Me.GroupBox41.Controls.Add(Me.Label58)
        Me.GroupBox41.Controls.Add(Me.Label57)
        Me.GroupBox41.Controls.Add(Me.Label56)
        Me.GroupBox41.Controls.Add(Me.Label55)
        Me.GroupBox41.Controls.Add(Me.Label54)
        Me.GroupBox41.Controls.Add(Me.Label53)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物１１)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物１０)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物９)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物８)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物７)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物６)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物５)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物４)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物３)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物２)
        Me.GroupBox41.Controls.Add(Me.Label52)
        Me.GroupBox41.Controls.Add(Me.Label51)
        Me.GroupBox41.Controls.Add(Me.Label50)
        Me.GroupBox41.Controls.Add(Me.Label49)
        Me.GroupBox41.Controls.Add(Me.Text仕様１金物１)
        Me.GroupBox41.Location = New System.Drawing.Point(6, 133)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(514, 108)
        Me.GroupBox41.Text = "41"
        '
        'Button金物等Def
        '
        Me.Button金物等Def.Location = New System.Drawing.Point(6, 16)
        Me.Button金物等Def.Name = "Button金物等Def"
        Me.Button金物等Def.Size = New System.Drawing.Size(68, 23)
        Me.Button金物等Def.Text = "金物等Def"
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(77, 16)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(14, 13)
        Me.Label77.Text = "77"
        '
        'Check仕様１有56超
        '
        Me.Check仕様１有56超.Location = New System.Drawing.Point(94, 16)
        Me.Check仕様１有56超.Name = "Check仕様１有56超"
        Me.Check仕様１有56超.Size = New System.Drawing.Size(90, 16)
        Me.Check仕様１有56超.Text = "仕様１有56超"
        '
        'Check仕様１有56
        '
        Me.Check仕様１有56.Location = New System.Drawing.Point(187, 16)
        Me.Check仕様１有56.Name = "Check仕様１有56"
        Me.Check仕様１有56.Size = New System.Drawing.Size(78, 16)
        Me.Check仕様１有56.Text = "仕様１有56"
        '
        'Check仕様１有47
        '
        Me.Check仕様１有47.Location = New System.Drawing.Point(268, 16)
        Me.Check仕様１有47.Name = "Check仕様１有47"
        Me.Check仕様１有47.Size = New System.Drawing.Size(78, 16)
        Me.Check仕様１有47.Text = "仕様１有47"
        '
        'Check仕様１有37
        '
        Me.Check仕様１有37.Location = New System.Drawing.Point(349, 16)
        Me.Check仕様１有37.Name = "Check仕様１有37"
        Me.Check仕様１有37.Size = New System.Drawing.Size(78, 16)
        Me.Check仕様１有37.Text = "仕様１有37"
        '
        'Check仕様１有28
        '
        Me.Check仕様１有28.Location = New System.Drawing.Point(430, 16)
        Me.Check仕様１有28.Name = "Check仕様１有28"
        Me.Check仕様１有28.Size = New System.Drawing.Size(78, 16)
        Me.Check仕様１有28.Text = "仕様１有28"
        '
        'Check仕様１有18
        '
        Me.Check仕様１有18.Location = New System.Drawing.Point(6, 42)
        Me.Check仕様１有18.Name = "Check仕様１有18"
        Me.Check仕様１有18.Size = New System.Drawing.Size(78, 16)
        Me.Check仕様１有18.Text = "仕様１有18"
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(87, 42)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(14, 13)
        Me.Label76.Text = "76"
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(104, 42)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(14, 13)
        Me.Label75.Text = "75"
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(121, 42)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(14, 13)
        Me.Label74.Text = "74"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(138, 42)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(14, 13)
        Me.Label73.Text = "73"
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(155, 42)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(14, 13)
        Me.Label72.Text = "72"
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(172, 42)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(14, 13)
        Me.Label71.Text = "71"
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(189, 42)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(14, 13)
        Me.Label70.Text = "70"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(206, 42)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(14, 13)
        Me.Label69.Text = "69"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(223, 42)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(14, 13)
        Me.Label68.Text = "68"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(240, 42)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(14, 13)
        Me.Label67.Text = "67"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(257, 42)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(14, 13)
        Me.Label66.Text = "66"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(274, 42)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(14, 13)
        Me.Label65.Text = "65"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(291, 42)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(14, 13)
        Me.Label64.Text = "64"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(308, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(14, 13)
        Me.Label63.Text = "63"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(325, 42)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(14, 13)
        Me.Label62.Text = "62"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(342, 42)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(14, 13)
        Me.Label61.Text = "61"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(359, 42)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(14, 13)
        Me.Label60.Text = "60"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(376, 42)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(14, 13)
        Me.Label59.Text = "59"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(393, 42)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(14, 13)
        Me.Label58.Text = "58"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(410, 42)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(14, 13)
        Me.Label57.Text = "57"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(427, 42)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(14, 13)
        Me.Label56.Text = "56"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(444, 42)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(14, 13)
        Me.Label55.Text = "55"
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(461, 42)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(14, 13)
        Me.Label54.Text = "54"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(478, 42)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(14, 13)
        Me.Label53.Text = "53"
        '
        'Text仕様１金物１１
        '
        Me.Text仕様１金物１１.Location = New System.Drawing.Point(6, 61)
        Me.Text仕様１金物１１.Name = "Text仕様１金物１１"
        Me.Text仕様１金物１１.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物１０
        '
        Me.Text仕様１金物１０.Location = New System.Drawing.Point(59, 61)
        Me.Text仕様１金物１０.Name = "Text仕様１金物１０"
        Me.Text仕様１金物１０.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物９
        '
        Me.Text仕様１金物９.Location = New System.Drawing.Point(112, 61)
        Me.Text仕様１金物９.Name = "Text仕様１金物９"
        Me.Text仕様１金物９.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物８
        '
        Me.Text仕様１金物８.Location = New System.Drawing.Point(165, 61)
        Me.Text仕様１金物８.Name = "Text仕様１金物８"
        Me.Text仕様１金物８.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物７
        '
        Me.Text仕様１金物７.Location = New System.Drawing.Point(218, 61)
        Me.Text仕様１金物７.Name = "Text仕様１金物７"
        Me.Text仕様１金物７.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物６
        '
        Me.Text仕様１金物６.Location = New System.Drawing.Point(271, 61)
        Me.Text仕様１金物６.Name = "Text仕様１金物６"
        Me.Text仕様１金物６.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物５
        '
        Me.Text仕様１金物５.Location = New System.Drawing.Point(324, 61)
        Me.Text仕様１金物５.Name = "Text仕様１金物５"
        Me.Text仕様１金物５.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物４
        '
        Me.Text仕様１金物４.Location = New System.Drawing.Point(377, 61)
        Me.Text仕様１金物４.Name = "Text仕様１金物４"
        Me.Text仕様１金物４.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物３
        '
        Me.Text仕様１金物３.Location = New System.Drawing.Point(430, 61)
        Me.Text仕様１金物３.Name = "Text仕様１金物３"
        Me.Text仕様１金物３.Size = New System.Drawing.Size(50, 19)
        '
        'Text仕様１金物２
        '
        Me.Text仕様１金物２.Location = New System.Drawing.Point(6, 83)
        Me.Text仕様１金物２.Name = "Text仕様１金物２"
        Me.Text仕様１金物２.Size = New System.Drawing.Size(50, 19)
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(59, 83)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(14, 13)
        Me.Label52.Text = "52"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(76, 83)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(14, 13)
        Me.Label51.Text = "51"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(93, 83)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(14, 13)
        Me.Label50.Text = "50"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(110, 83)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(14, 13)
        Me.Label49.Text = "49"
        '
        'Text仕様１金物１
        '
        Me.Text仕様１金物１.Location = New System.Drawing.Point(127, 83)
        Me.Text仕様１金物１.Name = "Text仕様１金物１"
        Me.Text仕様１金物１.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox73
        '
        Me.GroupBox73.Controls.Add(Me.CheckＨＡＳＰ起動同時終了)
        Me.GroupBox73.Location = New System.Drawing.Point(6, 244)
        Me.GroupBox73.Name = "GroupBox73"
        Me.GroupBox73.Size = New System.Drawing.Size(150, 38)
        Me.GroupBox73.Text = "73"
        '
        'CheckＨＡＳＰ起動同時終了
        '
        Me.CheckＨＡＳＰ起動同時終了.Location = New System.Drawing.Point(6, 16)
        Me.CheckＨＡＳＰ起動同時終了.Name = "CheckＨＡＳＰ起動同時終了"
        Me.CheckＨＡＳＰ起動同時終了.Size = New System.Drawing.Size(138, 16)
        Me.CheckＨＡＳＰ起動同時終了.Text = "ＨＡＳＰ起動同時終了"
        '
        'GroupBox72
        '
        Me.GroupBox72.Controls.Add(Me.RadioＨＡＳＰ確認３)
        Me.GroupBox72.Controls.Add(Me.RadioＨＡＳＰ確認２)
        Me.GroupBox72.Controls.Add(Me.RadioＨＡＳＰ確認１)
        Me.GroupBox72.Location = New System.Drawing.Point(159, 244)
        Me.GroupBox72.Name = "GroupBox72"
        Me.GroupBox72.Size = New System.Drawing.Size(108, 38)
        Me.GroupBox72.Text = "72"
        '
        'RadioＨＡＳＰ確認３
        '
        Me.RadioＨＡＳＰ確認３.Location = New System.Drawing.Point(6, 16)
        Me.RadioＨＡＳＰ確認３.Name = "RadioＨＡＳＰ確認３"
        Me.RadioＨＡＳＰ確認３.Size = New System.Drawing.Size(30, 16)
        Me.RadioＨＡＳＰ確認３.Text = "３"
        Me.RadioＨＡＳＰ確認３.Tag = 3
        '
        'RadioＨＡＳＰ確認２
        '
        Me.RadioＨＡＳＰ確認２.Location = New System.Drawing.Point(39, 16)
        Me.RadioＨＡＳＰ確認２.Name = "RadioＨＡＳＰ確認２"
        Me.RadioＨＡＳＰ確認２.Size = New System.Drawing.Size(30, 16)
        Me.RadioＨＡＳＰ確認２.Text = "２"
        Me.RadioＨＡＳＰ確認２.Tag = 2
        '
        'RadioＨＡＳＰ確認１
        '
        Me.RadioＨＡＳＰ確認１.Location = New System.Drawing.Point(72, 16)
        Me.RadioＨＡＳＰ確認１.Name = "RadioＨＡＳＰ確認１"
        Me.RadioＨＡＳＰ確認１.Size = New System.Drawing.Size(30, 16)
        Me.RadioＨＡＳＰ確認１.Text = "１"
        Me.RadioＨＡＳＰ確認１.Tag = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Controls.Add(Me.GroupBox13)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.GroupBox11)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(243, 117)
        Me.GroupBox10.Text = "10"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio7)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio6)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio5)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio4)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio3)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio2)
        Me.GroupBox11.Controls.Add(Me.GridLineXRadio1)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(231, 95)
        Me.GroupBox11.Text = "11"
        '
        'GridLineXRadio7
        '
        Me.GridLineXRadio7.Location = New System.Drawing.Point(6, 16)
        Me.GridLineXRadio7.Name = "GridLineXRadio7"
        Me.GridLineXRadio7.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio7.Text = "GridLineXRadio7"
        Me.GridLineXRadio7.Tag = 7
        '
        'GridLineXRadio6
        '
        Me.GridLineXRadio6.Location = New System.Drawing.Point(117, 16)
        Me.GridLineXRadio6.Name = "GridLineXRadio6"
        Me.GridLineXRadio6.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio6.Text = "GridLineXRadio6"
        Me.GridLineXRadio6.Tag = 6
        '
        'GridLineXRadio5
        '
        Me.GridLineXRadio5.Location = New System.Drawing.Point(6, 35)
        Me.GridLineXRadio5.Name = "GridLineXRadio5"
        Me.GridLineXRadio5.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio5.Text = "GridLineXRadio5"
        Me.GridLineXRadio5.Tag = 5
        '
        'GridLineXRadio4
        '
        Me.GridLineXRadio4.Location = New System.Drawing.Point(117, 35)
        Me.GridLineXRadio4.Name = "GridLineXRadio4"
        Me.GridLineXRadio4.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio4.Text = "GridLineXRadio4"
        Me.GridLineXRadio4.Tag = 4
        '
        'GridLineXRadio3
        '
        Me.GridLineXRadio3.Location = New System.Drawing.Point(6, 54)
        Me.GridLineXRadio3.Name = "GridLineXRadio3"
        Me.GridLineXRadio3.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio3.Text = "GridLineXRadio3"
        Me.GridLineXRadio3.Tag = 3
        '
        'GridLineXRadio2
        '
        Me.GridLineXRadio2.Location = New System.Drawing.Point(117, 54)
        Me.GridLineXRadio2.Name = "GridLineXRadio2"
        Me.GridLineXRadio2.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio2.Text = "GridLineXRadio2"
        Me.GridLineXRadio2.Tag = 2
        '
        'GridLineXRadio1
        '
        Me.GridLineXRadio1.Location = New System.Drawing.Point(6, 73)
        Me.GridLineXRadio1.Name = "GridLineXRadio1"
        Me.GridLineXRadio1.Size = New System.Drawing.Size(108, 16)
        Me.GridLineXRadio1.Text = "GridLineXRadio1"
        Me.GridLineXRadio1.Tag = 1
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.GroupBox12)
        Me.GroupBox13.Location = New System.Drawing.Point(252, 6)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(243, 117)
        Me.GroupBox13.Text = "13"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio7)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio6)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio5)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio4)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio3)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio2)
        Me.GroupBox12.Controls.Add(Me.GridLineYRadio1)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(231, 95)
        Me.GroupBox12.Text = "12"
        '
        'GridLineYRadio7
        '
        Me.GridLineYRadio7.Location = New System.Drawing.Point(6, 16)
        Me.GridLineYRadio7.Name = "GridLineYRadio7"
        Me.GridLineYRadio7.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio7.Text = "GridLineYRadio7"
        Me.GridLineYRadio7.Tag = 7
        '
        'GridLineYRadio6
        '
        Me.GridLineYRadio6.Location = New System.Drawing.Point(117, 16)
        Me.GridLineYRadio6.Name = "GridLineYRadio6"
        Me.GridLineYRadio6.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio6.Text = "GridLineYRadio6"
        Me.GridLineYRadio6.Tag = 6
        '
        'GridLineYRadio5
        '
        Me.GridLineYRadio5.Location = New System.Drawing.Point(6, 35)
        Me.GridLineYRadio5.Name = "GridLineYRadio5"
        Me.GridLineYRadio5.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio5.Text = "GridLineYRadio5"
        Me.GridLineYRadio5.Tag = 5
        '
        'GridLineYRadio4
        '
        Me.GridLineYRadio4.Location = New System.Drawing.Point(117, 35)
        Me.GridLineYRadio4.Name = "GridLineYRadio4"
        Me.GridLineYRadio4.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio4.Text = "GridLineYRadio4"
        Me.GridLineYRadio4.Tag = 4
        '
        'GridLineYRadio3
        '
        Me.GridLineYRadio3.Location = New System.Drawing.Point(6, 54)
        Me.GridLineYRadio3.Name = "GridLineYRadio3"
        Me.GridLineYRadio3.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio3.Text = "GridLineYRadio3"
        Me.GridLineYRadio3.Tag = 3
        '
        'GridLineYRadio2
        '
        Me.GridLineYRadio2.Location = New System.Drawing.Point(117, 54)
        Me.GridLineYRadio2.Name = "GridLineYRadio2"
        Me.GridLineYRadio2.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio2.Text = "GridLineYRadio2"
        Me.GridLineYRadio2.Tag = 2
        '
        'GridLineYRadio1
        '
        Me.GridLineYRadio1.Location = New System.Drawing.Point(6, 73)
        Me.GridLineYRadio1.Name = "GridLineYRadio1"
        Me.GridLineYRadio1.Size = New System.Drawing.Size(108, 16)
        Me.GridLineYRadio1.Text = "GridLineYRadio1"
        Me.GridLineYRadio1.Tag = 1
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Check部屋中グリッド印刷)
        Me.GroupBox6.Controls.Add(Me.Checkグリッド表示)
        Me.GroupBox6.Controls.Add(Me.Textグリッド寸法)
        Me.GroupBox6.Controls.Add(Me.Radioグリッド濃)
        Me.GroupBox6.Controls.Add(Me.Radioグリッドやや濃)
        Me.GroupBox6.Controls.Add(Me.Radioグリッドやや淡)
        Me.GroupBox6.Controls.Add(Me.Radioグリッド淡)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 126)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(261, 79)
        Me.GroupBox6.Text = "6"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(21, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.Text = "3"
        '
        'Check部屋中グリッド印刷
        '
        Me.Check部屋中グリッド印刷.Location = New System.Drawing.Point(36, 16)
        Me.Check部屋中グリッド印刷.Name = "Check部屋中グリッド印刷"
        Me.Check部屋中グリッド印刷.Size = New System.Drawing.Size(126, 16)
        Me.Check部屋中グリッド印刷.Text = "部屋中グリッド印刷"
        '
        'Checkグリッド表示
        '
        Me.Checkグリッド表示.Location = New System.Drawing.Point(165, 16)
        Me.Checkグリッド表示.Name = "Checkグリッド表示"
        Me.Checkグリッド表示.Size = New System.Drawing.Size(90, 16)
        Me.Checkグリッド表示.Text = "グリッド表示"
        '
        'Textグリッド寸法
        '
        Me.Textグリッド寸法.Location = New System.Drawing.Point(6, 35)
        Me.Textグリッド寸法.Name = "Textグリッド寸法"
        Me.Textグリッド寸法.Size = New System.Drawing.Size(50, 19)
        '
        'Radioグリッド濃
        '
        Me.Radioグリッド濃.Location = New System.Drawing.Point(59, 35)
        Me.Radioグリッド濃.Name = "Radioグリッド濃"
        Me.Radioグリッド濃.Size = New System.Drawing.Size(78, 16)
        Me.Radioグリッド濃.Text = "グリッド濃"
        Me.Radioグリッド濃.Tag = 4
        '
        'Radioグリッドやや濃
        '
        Me.Radioグリッドやや濃.Location = New System.Drawing.Point(140, 35)
        Me.Radioグリッドやや濃.Name = "Radioグリッドやや濃"
        Me.Radioグリッドやや濃.Size = New System.Drawing.Size(102, 16)
        Me.Radioグリッドやや濃.Text = "グリッドやや濃"
        Me.Radioグリッドやや濃.Tag = 3
        '
        'Radioグリッドやや淡
        '
        Me.Radioグリッドやや淡.Location = New System.Drawing.Point(6, 57)
        Me.Radioグリッドやや淡.Name = "Radioグリッドやや淡"
        Me.Radioグリッドやや淡.Size = New System.Drawing.Size(102, 16)
        Me.Radioグリッドやや淡.Text = "グリッドやや淡"
        Me.Radioグリッドやや淡.Tag = 2
        '
        'Radioグリッド淡
        '
        Me.Radioグリッド淡.Location = New System.Drawing.Point(111, 57)
        Me.Radioグリッド淡.Name = "Radioグリッド淡"
        Me.Radioグリッド淡.Size = New System.Drawing.Size(78, 16)
        Me.Radioグリッド淡.Text = "グリッド淡"
        Me.Radioグリッド淡.Tag = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Check許容偏心距離表示)
        Me.GroupBox5.Controls.Add(Me.Check矢印操作)
        Me.GroupBox5.Location = New System.Drawing.Point(270, 126)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(195, 38)
        Me.GroupBox5.Text = "5"
        '
        'Check許容偏心距離表示
        '
        Me.Check許容偏心距離表示.Location = New System.Drawing.Point(6, 16)
        Me.Check許容偏心距離表示.Name = "Check許容偏心距離表示"
        Me.Check許容偏心距離表示.Size = New System.Drawing.Size(114, 16)
        Me.Check許容偏心距離表示.Text = "許容偏心距離表示"
        '
        'Check矢印操作
        '
        Me.Check矢印操作.Location = New System.Drawing.Point(123, 16)
        Me.Check矢印操作.Name = "Check矢印操作"
        Me.Check矢印操作.Size = New System.Drawing.Size(66, 16)
        Me.Check矢印操作.Text = "矢印操作"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ScaleRadio4)
        Me.GroupBox4.Controls.Add(Me.ScaleRadio3)
        Me.GroupBox4.Controls.Add(Me.ScaleRadio2)
        Me.GroupBox4.Controls.Add(Me.ScaleRadio1)
        Me.GroupBox4.Controls.Add(Me.ScaleRadio0)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 208)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(183, 76)
        Me.GroupBox4.Text = "4"
        '
        'ScaleRadio4
        '
        Me.ScaleRadio4.Location = New System.Drawing.Point(6, 16)
        Me.ScaleRadio4.Name = "ScaleRadio4"
        Me.ScaleRadio4.Size = New System.Drawing.Size(84, 16)
        Me.ScaleRadio4.Text = "ScaleRadio4"
        Me.ScaleRadio4.Tag = 4
        '
        'ScaleRadio3
        '
        Me.ScaleRadio3.Location = New System.Drawing.Point(93, 16)
        Me.ScaleRadio3.Name = "ScaleRadio3"
        Me.ScaleRadio3.Size = New System.Drawing.Size(84, 16)
        Me.ScaleRadio3.Text = "ScaleRadio3"
        Me.ScaleRadio3.Tag = 3
        '
        'ScaleRadio2
        '
        Me.ScaleRadio2.Location = New System.Drawing.Point(6, 35)
        Me.ScaleRadio2.Name = "ScaleRadio2"
        Me.ScaleRadio2.Size = New System.Drawing.Size(84, 16)
        Me.ScaleRadio2.Text = "ScaleRadio2"
        Me.ScaleRadio2.Tag = 2
        '
        'ScaleRadio1
        '
        Me.ScaleRadio1.Location = New System.Drawing.Point(93, 35)
        Me.ScaleRadio1.Name = "ScaleRadio1"
        Me.ScaleRadio1.Size = New System.Drawing.Size(84, 16)
        Me.ScaleRadio1.Text = "ScaleRadio1"
        Me.ScaleRadio1.Tag = 1
        '
        'ScaleRadio0
        '
        Me.ScaleRadio0.Location = New System.Drawing.Point(6, 54)
        Me.ScaleRadio0.Name = "ScaleRadio0"
        Me.ScaleRadio0.Size = New System.Drawing.Size(84, 16)
        Me.ScaleRadio0.Text = "ScaleRadio0"
        Me.ScaleRadio0.Tag = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Text吸着距離)
        Me.GroupBox3.Location = New System.Drawing.Point(192, 208)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(77, 41)
        Me.GroupBox3.Text = "3"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.Text = "1"
        '
        'Text吸着距離
        '
        Me.Text吸着距離.Location = New System.Drawing.Point(21, 16)
        Me.Text吸着距離.Name = "Text吸着距離"
        Me.Text吸着距離.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Text作図誤差)
        Me.GroupBox2.Location = New System.Drawing.Point(272, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(77, 41)
        Me.GroupBox2.Text = "2"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.Text = "2"
        '
        'Text作図誤差
        '
        Me.Text作図誤差.Location = New System.Drawing.Point(21, 16)
        Me.Text作図誤差.Name = "Text作図誤差"
        Me.Text作図誤差.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Radio原点右下)
        Me.GroupBox1.Controls.Add(Me.Radio原点左下)
        Me.GroupBox1.Controls.Add(Me.Radio原点右上)
        Me.GroupBox1.Controls.Add(Me.Radio原点左上)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 287)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 57)
        Me.GroupBox1.Text = "1"
        '
        'Radio原点右下
        '
        Me.Radio原点右下.Location = New System.Drawing.Point(6, 16)
        Me.Radio原点右下.Name = "Radio原点右下"
        Me.Radio原点右下.Size = New System.Drawing.Size(66, 16)
        Me.Radio原点右下.Text = "原点右下"
        Me.Radio原点右下.Tag = 4
        '
        'Radio原点左下
        '
        Me.Radio原点左下.Location = New System.Drawing.Point(75, 16)
        Me.Radio原点左下.Name = "Radio原点左下"
        Me.Radio原点左下.Size = New System.Drawing.Size(66, 16)
        Me.Radio原点左下.Text = "原点左下"
        Me.Radio原点左下.Tag = 1
        '
        'Radio原点右上
        '
        Me.Radio原点右上.Location = New System.Drawing.Point(144, 16)
        Me.Radio原点右上.Name = "Radio原点右上"
        Me.Radio原点右上.Size = New System.Drawing.Size(66, 16)
        Me.Radio原点右上.Text = "原点右上"
        Me.Radio原点右上.Tag = 3
        '
        'Radio原点左上
        '
        Me.Radio原点左上.Location = New System.Drawing.Point(6, 35)
        Me.Radio原点左上.Name = "Radio原点左上"
        Me.Radio原点左上.Size = New System.Drawing.Size(66, 16)
        Me.Radio原点左上.Text = "原点左上"
        Me.Radio原点左上.Tag = 2
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.ZoomRadio6)
        Me.GroupBox8.Controls.Add(Me.ZoomRadio5)
        Me.GroupBox8.Controls.Add(Me.ZoomRadio4)
        Me.GroupBox8.Controls.Add(Me.ZoomRadio3)
        Me.GroupBox8.Controls.Add(Me.ZoomRadio2)
        Me.GroupBox8.Location = New System.Drawing.Point(225, 287)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(252, 57)
        Me.GroupBox8.Text = "8"
        '
        'ZoomRadio6
        '
        Me.ZoomRadio6.Location = New System.Drawing.Point(6, 16)
        Me.ZoomRadio6.Name = "ZoomRadio6"
        Me.ZoomRadio6.Size = New System.Drawing.Size(78, 16)
        Me.ZoomRadio6.Text = "ZoomRadio6"
        Me.ZoomRadio6.Tag = 6
        '
        'ZoomRadio5
        '
        Me.ZoomRadio5.Location = New System.Drawing.Point(87, 16)
        Me.ZoomRadio5.Name = "ZoomRadio5"
        Me.ZoomRadio5.Size = New System.Drawing.Size(78, 16)
        Me.ZoomRadio5.Text = "ZoomRadio5"
        Me.ZoomRadio5.Tag = 5
        '
        'ZoomRadio4
        '
        Me.ZoomRadio4.Location = New System.Drawing.Point(168, 16)
        Me.ZoomRadio4.Name = "ZoomRadio4"
        Me.ZoomRadio4.Size = New System.Drawing.Size(78, 16)
        Me.ZoomRadio4.Text = "ZoomRadio4"
        Me.ZoomRadio4.Tag = 4
        '
        'ZoomRadio3
        '
        Me.ZoomRadio3.Location = New System.Drawing.Point(6, 35)
        Me.ZoomRadio3.Name = "ZoomRadio3"
        Me.ZoomRadio3.Size = New System.Drawing.Size(78, 16)
        Me.ZoomRadio3.Text = "ZoomRadio3"
        Me.ZoomRadio3.Tag = 3
        '
        'ZoomRadio2
        '
        Me.ZoomRadio2.Location = New System.Drawing.Point(87, 35)
        Me.ZoomRadio2.Name = "ZoomRadio2"
        Me.ZoomRadio2.Size = New System.Drawing.Size(78, 16)
        Me.ZoomRadio2.Text = "ZoomRadio2"
        Me.ZoomRadio2.Tag = 2
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Controls.Add(Me.GroupBox21)
        Me.TabPage4.Controls.Add(Me.GroupBox24)
        Me.TabPage4.Controls.Add(Me.GroupBox23)
        Me.TabPage4.Controls.Add(Me.GroupBox36)
        Me.TabPage4.Controls.Add(Me.GroupBox28)
        Me.TabPage4.Controls.Add(Me.GroupBox35)
        Me.TabPage4.Controls.Add(Me.GroupBox33)
        Me.TabPage4.Controls.Add(Me.GroupBox27)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ScreenStandardRadio5)
        Me.GroupBox7.Controls.Add(Me.ScreenStandardRadio4)
        Me.GroupBox7.Controls.Add(Me.ScreenStandardRadio3)
        Me.GroupBox7.Controls.Add(Me.ScreenStandardRadio2)
        Me.GroupBox7.Controls.Add(Me.ScreenStandardRadio1)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(150, 114)
        Me.GroupBox7.Text = "7"
        '
        'ScreenStandardRadio5
        '
        Me.ScreenStandardRadio5.Location = New System.Drawing.Point(6, 16)
        Me.ScreenStandardRadio5.Name = "ScreenStandardRadio5"
        Me.ScreenStandardRadio5.Size = New System.Drawing.Size(138, 16)
        Me.ScreenStandardRadio5.Text = "ScreenStandardRadio5"
        Me.ScreenStandardRadio5.Tag = 5
        '
        'ScreenStandardRadio4
        '
        Me.ScreenStandardRadio4.Location = New System.Drawing.Point(6, 35)
        Me.ScreenStandardRadio4.Name = "ScreenStandardRadio4"
        Me.ScreenStandardRadio4.Size = New System.Drawing.Size(138, 16)
        Me.ScreenStandardRadio4.Text = "ScreenStandardRadio4"
        Me.ScreenStandardRadio4.Tag = 4
        '
        'ScreenStandardRadio3
        '
        Me.ScreenStandardRadio3.Location = New System.Drawing.Point(6, 54)
        Me.ScreenStandardRadio3.Name = "ScreenStandardRadio3"
        Me.ScreenStandardRadio3.Size = New System.Drawing.Size(138, 16)
        Me.ScreenStandardRadio3.Text = "ScreenStandardRadio3"
        Me.ScreenStandardRadio3.Tag = 3
        '
        'ScreenStandardRadio2
        '
        Me.ScreenStandardRadio2.Location = New System.Drawing.Point(6, 73)
        Me.ScreenStandardRadio2.Name = "ScreenStandardRadio2"
        Me.ScreenStandardRadio2.Size = New System.Drawing.Size(138, 16)
        Me.ScreenStandardRadio2.Text = "ScreenStandardRadio2"
        Me.ScreenStandardRadio2.Tag = 2
        '
        'ScreenStandardRadio1
        '
        Me.ScreenStandardRadio1.Location = New System.Drawing.Point(6, 92)
        Me.ScreenStandardRadio1.Name = "ScreenStandardRadio1"
        Me.ScreenStandardRadio1.Size = New System.Drawing.Size(138, 16)
        Me.ScreenStandardRadio1.Text = "ScreenStandardRadio1"
        Me.ScreenStandardRadio1.Tag = 1
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label19)
        Me.GroupBox21.Controls.Add(Me.Check壁色黒)
        Me.GroupBox21.Controls.Add(Me.Check壁厚太く)
        Me.GroupBox21.Location = New System.Drawing.Point(159, 6)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(152, 38)
        Me.GroupBox21.Text = "21"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(14, 13)
        Me.Label19.Text = "19"
        '
        'Check壁色黒
        '
        Me.Check壁色黒.Location = New System.Drawing.Point(23, 16)
        Me.Check壁色黒.Name = "Check壁色黒"
        Me.Check壁色黒.Size = New System.Drawing.Size(54, 16)
        Me.Check壁色黒.Text = "壁色黒"
        '
        'Check壁厚太く
        '
        Me.Check壁厚太く.Location = New System.Drawing.Point(80, 16)
        Me.Check壁厚太く.Name = "Check壁厚太く"
        Me.Check壁厚太く.Size = New System.Drawing.Size(66, 16)
        Me.Check壁厚太く.Text = "壁厚太く"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label22)
        Me.GroupBox24.Controls.Add(Me.Label21)
        Me.GroupBox24.Controls.Add(Me.Label20)
        Me.GroupBox24.Controls.Add(Me.Text表示座標)
        Me.GroupBox24.Location = New System.Drawing.Point(314, 6)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(113, 41)
        Me.GroupBox24.Text = "24"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 13)
        Me.Label22.Text = "22"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(23, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 13)
        Me.Label21.Text = "21"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(40, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(14, 13)
        Me.Label20.Text = "20"
        '
        'Text表示座標
        '
        Me.Text表示座標.Location = New System.Drawing.Point(57, 16)
        Me.Text表示座標.Name = "Text表示座標"
        Me.Text表示座標.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.RadioＭＳゴシック)
        Me.GroupBox23.Controls.Add(Me.MsMinchoRadio)
        Me.GroupBox23.Location = New System.Drawing.Point(6, 123)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(171, 38)
        Me.GroupBox23.Text = "23"
        '
        'RadioＭＳゴシック
        '
        Me.RadioＭＳゴシック.Location = New System.Drawing.Point(6, 16)
        Me.RadioＭＳゴシック.Name = "RadioＭＳゴシック"
        Me.RadioＭＳゴシック.Size = New System.Drawing.Size(90, 16)
        Me.RadioＭＳゴシック.Text = "ＭＳゴシック"
        Me.RadioＭＳゴシック.Tag = 1
        '
        'MsMinchoRadio
        '
        Me.MsMinchoRadio.Location = New System.Drawing.Point(99, 16)
        Me.MsMinchoRadio.Name = "MsMinchoRadio"
        Me.MsMinchoRadio.Size = New System.Drawing.Size(66, 16)
        Me.MsMinchoRadio.Text = "MsMincho"
        Me.MsMinchoRadio.Tag = 2
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.Label25)
        Me.GroupBox36.Location = New System.Drawing.Point(180, 123)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(60, 35)
        Me.GroupBox36.Text = "36"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 13)
        Me.Label25.Text = "25"
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.Check基礎仕様表示)
        Me.GroupBox28.Location = New System.Drawing.Point(243, 123)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(102, 38)
        Me.GroupBox28.Text = "28"
        '
        'Check基礎仕様表示
        '
        Me.Check基礎仕様表示.Location = New System.Drawing.Point(6, 16)
        Me.Check基礎仕様表示.Name = "Check基礎仕様表示"
        Me.Check基礎仕様表示.Size = New System.Drawing.Size(90, 16)
        Me.Check基礎仕様表示.Text = "基礎仕様表示"
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.Label42)
        Me.GroupBox35.Controls.Add(Me.Label41)
        Me.GroupBox35.Controls.Add(Me.Text斜め壁誤差)
        Me.GroupBox35.Location = New System.Drawing.Point(348, 123)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(96, 41)
        Me.GroupBox35.Text = "35"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(6, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(14, 13)
        Me.Label42.Text = "42"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(23, 16)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(14, 13)
        Me.Label41.Text = "41"
        '
        'Text斜め壁誤差
        '
        Me.Text斜め壁誤差.Location = New System.Drawing.Point(40, 16)
        Me.Text斜め壁誤差.Name = "Text斜め壁誤差"
        Me.Text斜め壁誤差.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.ContinuousWallUnder900CheckBox)
        Me.GroupBox33.Location = New System.Drawing.Point(6, 167)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(162, 38)
        Me.GroupBox33.Text = "33"
        '
        'ContinuousWallUnder900CheckBox
        '
        Me.ContinuousWallUnder900CheckBox.Location = New System.Drawing.Point(6, 16)
        Me.ContinuousWallUnder900CheckBox.Name = "ContinuousWallUnder900CheckBox"
        Me.ContinuousWallUnder900CheckBox.Size = New System.Drawing.Size(150, 16)
        Me.ContinuousWallUnder900CheckBox.Text = "ContinuousWallUnder900"
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.Radio壁D)
        Me.GroupBox27.Controls.Add(Me.Radio壁C)
        Me.GroupBox27.Controls.Add(Me.Radio壁B)
        Me.GroupBox27.Controls.Add(Me.Radio壁A)
        Me.GroupBox27.Controls.Add(Me.Label27)
        Me.GroupBox27.Controls.Add(Me.Check任意形状割増)
        Me.GroupBox27.Controls.Add(Me.Radio壁T)
        Me.GroupBox27.Controls.Add(Me.Radio壁S)
        Me.GroupBox27.Controls.Add(Me.Radio壁R)
        Me.GroupBox27.Controls.Add(Me.Radio壁Q)
        Me.GroupBox27.Controls.Add(Me.Radio壁P)
        Me.GroupBox27.Controls.Add(Me.Radio壁O)
        Me.GroupBox27.Controls.Add(Me.Radio壁N)
        Me.GroupBox27.Controls.Add(Me.Radio壁M)
        Me.GroupBox27.Controls.Add(Me.Radio壁L)
        Me.GroupBox27.Controls.Add(Me.Radio壁K)
        Me.GroupBox27.Controls.Add(Me.Radio壁J)
        Me.GroupBox27.Controls.Add(Me.Radio壁I)
        Me.GroupBox27.Controls.Add(Me.Radio壁H)
        Me.GroupBox27.Controls.Add(Me.Radio壁G)
        Me.GroupBox27.Controls.Add(Me.Radio壁F)
        Me.GroupBox27.Controls.Add(Me.Radio壁E)
        Me.GroupBox27.Controls.Add(Me.Text標準せん断力係数)
        Me.GroupBox27.Controls.Add(Me.Label672)
        Me.GroupBox27.Controls.Add(Me.Text建物地震地域係数)
        Me.GroupBox27.Controls.Add(Me.Label674)
        Me.GroupBox27.Location = New System.Drawing.Point(171, 167)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(254, 101)
        Me.GroupBox27.Text = "27"
        '
        'Radio壁D
        '
        Me.Radio壁D.Location = New System.Drawing.Point(6, 16)
        Me.Radio壁D.Name = "Radio壁D"
        Me.Radio壁D.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁D.Text = "D"
        Me.Radio壁D.Tag = 3
        '
        'Radio壁C
        '
        Me.Radio壁C.Location = New System.Drawing.Point(33, 16)
        Me.Radio壁C.Name = "Radio壁C"
        Me.Radio壁C.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁C.Text = "C"
        Me.Radio壁C.Tag = 2
        '
        'Radio壁B
        '
        Me.Radio壁B.Location = New System.Drawing.Point(60, 16)
        Me.Radio壁B.Name = "Radio壁B"
        Me.Radio壁B.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁B.Text = "B"
        Me.Radio壁B.Tag = 1
        '
        'Radio壁A
        '
        Me.Radio壁A.Location = New System.Drawing.Point(87, 16)
        Me.Radio壁A.Name = "Radio壁A"
        Me.Radio壁A.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁A.Text = "A"
        Me.Radio壁A.Tag = 0
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(114, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(14, 13)
        Me.Label27.Text = "27"
        '
        'Check任意形状割増
        '
        Me.Check任意形状割増.Location = New System.Drawing.Point(131, 16)
        Me.Check任意形状割増.Name = "Check任意形状割増"
        Me.Check任意形状割増.Size = New System.Drawing.Size(90, 16)
        Me.Check任意形状割増.Text = "任意形状割増"
        '
        'Radio壁T
        '
        Me.Radio壁T.Location = New System.Drawing.Point(224, 16)
        Me.Radio壁T.Name = "Radio壁T"
        Me.Radio壁T.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁T.Text = "T"
        Me.Radio壁T.Tag = 19
        '
        'Radio壁S
        '
        Me.Radio壁S.Location = New System.Drawing.Point(6, 35)
        Me.Radio壁S.Name = "Radio壁S"
        Me.Radio壁S.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁S.Text = "S"
        Me.Radio壁S.Tag = 18
        '
        'Radio壁R
        '
        Me.Radio壁R.Location = New System.Drawing.Point(33, 35)
        Me.Radio壁R.Name = "Radio壁R"
        Me.Radio壁R.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁R.Text = "R"
        Me.Radio壁R.Tag = 17
        '
        'Radio壁Q
        '
        Me.Radio壁Q.Location = New System.Drawing.Point(60, 35)
        Me.Radio壁Q.Name = "Radio壁Q"
        Me.Radio壁Q.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁Q.Text = "Q"
        Me.Radio壁Q.Tag = 16
        '
        'Radio壁P
        '
        Me.Radio壁P.Location = New System.Drawing.Point(87, 35)
        Me.Radio壁P.Name = "Radio壁P"
        Me.Radio壁P.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁P.Text = "P"
        Me.Radio壁P.Tag = 15
        '
        'Radio壁O
        '
        Me.Radio壁O.Location = New System.Drawing.Point(114, 35)
        Me.Radio壁O.Name = "Radio壁O"
        Me.Radio壁O.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁O.Text = "O"
        Me.Radio壁O.Tag = 14
        '
        'Radio壁N
        '
        Me.Radio壁N.Location = New System.Drawing.Point(141, 35)
        Me.Radio壁N.Name = "Radio壁N"
        Me.Radio壁N.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁N.Text = "N"
        Me.Radio壁N.Tag = 13
        '
        'Radio壁M
        '
        Me.Radio壁M.Location = New System.Drawing.Point(168, 35)
        Me.Radio壁M.Name = "Radio壁M"
        Me.Radio壁M.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁M.Text = "M"
        Me.Radio壁M.Tag = 12
        '
        'Radio壁L
        '
        Me.Radio壁L.Location = New System.Drawing.Point(195, 35)
        Me.Radio壁L.Name = "Radio壁L"
        Me.Radio壁L.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁L.Text = "L"
        Me.Radio壁L.Tag = 11
        '
        'Radio壁K
        '
        Me.Radio壁K.Location = New System.Drawing.Point(222, 35)
        Me.Radio壁K.Name = "Radio壁K"
        Me.Radio壁K.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁K.Text = "K"
        Me.Radio壁K.Tag = 10
        '
        'Radio壁J
        '
        Me.Radio壁J.Location = New System.Drawing.Point(6, 54)
        Me.Radio壁J.Name = "Radio壁J"
        Me.Radio壁J.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁J.Text = "J"
        Me.Radio壁J.Tag = 9
        '
        'Radio壁I
        '
        Me.Radio壁I.Location = New System.Drawing.Point(33, 54)
        Me.Radio壁I.Name = "Radio壁I"
        Me.Radio壁I.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁I.Text = "I"
        Me.Radio壁I.Tag = 8
        '
        'Radio壁H
        '
        Me.Radio壁H.Location = New System.Drawing.Point(60, 54)
        Me.Radio壁H.Name = "Radio壁H"
        Me.Radio壁H.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁H.Text = "H"
        Me.Radio壁H.Tag = 7
        '
        'Radio壁G
        '
        Me.Radio壁G.Location = New System.Drawing.Point(87, 54)
        Me.Radio壁G.Name = "Radio壁G"
        Me.Radio壁G.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁G.Text = "G"
        Me.Radio壁G.Tag = 6
        '
        'Radio壁F
        '
        Me.Radio壁F.Location = New System.Drawing.Point(114, 54)
        Me.Radio壁F.Name = "Radio壁F"
        Me.Radio壁F.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁F.Text = "F"
        Me.Radio壁F.Tag = 5
        '
        'Radio壁E
        '
        Me.Radio壁E.Location = New System.Drawing.Point(141, 54)
        Me.Radio壁E.Name = "Radio壁E"
        Me.Radio壁E.Size = New System.Drawing.Size(24, 16)
        Me.Radio壁E.Text = "E"
        Me.Radio壁E.Tag = 4
        '
        'Text標準せん断力係数
        '
        Me.Text標準せん断力係数.Location = New System.Drawing.Point(168, 54)
        Me.Text標準せん断力係数.Name = "Text標準せん断力係数"
        Me.Text標準せん断力係数.Size = New System.Drawing.Size(50, 19)
        '
        'Label672
        '
        Me.Label672.Location = New System.Drawing.Point(221, 54)
        Me.Label672.Name = "Label672"
        Me.Label672.Size = New System.Drawing.Size(20, 13)
        Me.Label672.Text = "672"
        '
        'Text建物地震地域係数
        '
        Me.Text建物地震地域係数.Location = New System.Drawing.Point(6, 76)
        Me.Text建物地震地域係数.Name = "Text建物地震地域係数"
        Me.Text建物地震地域係数.Size = New System.Drawing.Size(50, 19)
        '
        'Label674
        '
        Me.Label674.Location = New System.Drawing.Point(59, 76)
        Me.Label674.Name = "Label674"
        Me.Label674.Size = New System.Drawing.Size(20, 13)
        Me.Label674.Text = "674"
        '
        'TabPage5
        '
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Text = "5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Text = "9"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.GroupBox42)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Text = "10"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'GroupBox42
        '
        Me.GroupBox42.Controls.Add(Me.GroupBox44)
        Me.GroupBox42.Controls.Add(Me.GroupBox43)
        Me.GroupBox42.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox42.Name = "GroupBox42"
        Me.GroupBox42.Size = New System.Drawing.Size(248, 151)
        Me.GroupBox42.Text = "42"
        '
        'GroupBox44
        '
        Me.GroupBox44.Controls.Add(Me.Label83)
        Me.GroupBox44.Controls.Add(Me.Label84)
        Me.GroupBox44.Controls.Add(Me.Label85)
        Me.GroupBox44.Controls.Add(Me.RigidLow2YTextBox)
        Me.GroupBox44.Controls.Add(Me.RigidLow2XTextBox)
        Me.GroupBox44.Controls.Add(Me.RigidLow3YTextBox)
        Me.GroupBox44.Controls.Add(Me.Label86)
        Me.GroupBox44.Controls.Add(Me.RigidLow3XTextBox)
        Me.GroupBox44.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox44.Name = "GroupBox44"
        Me.GroupBox44.Size = New System.Drawing.Size(236, 63)
        Me.GroupBox44.Text = "44"
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(6, 16)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(14, 13)
        Me.Label83.Text = "83"
        '
        'Label84
        '
        Me.Label84.Location = New System.Drawing.Point(23, 16)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(14, 13)
        Me.Label84.Text = "84"
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(40, 16)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(14, 13)
        Me.Label85.Text = "85"
        '
        'RigidLow2YTextBox
        '
        Me.RigidLow2YTextBox.Location = New System.Drawing.Point(57, 16)
        Me.RigidLow2YTextBox.Name = "RigidLow2YTextBox"
        Me.RigidLow2YTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidLow2YTextBox.Text = "1"
        '
        'RigidLow2XTextBox
        '
        Me.RigidLow2XTextBox.Location = New System.Drawing.Point(110, 16)
        Me.RigidLow2XTextBox.Name = "RigidLow2XTextBox"
        Me.RigidLow2XTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidLow2XTextBox.Text = "1"
        '
        'RigidLow3YTextBox
        '
        Me.RigidLow3YTextBox.Location = New System.Drawing.Point(163, 16)
        Me.RigidLow3YTextBox.Name = "RigidLow3YTextBox"
        Me.RigidLow3YTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidLow3YTextBox.Text = "1"
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(216, 16)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(14, 13)
        Me.Label86.Text = "86"
        '
        'RigidLow3XTextBox
        '
        Me.RigidLow3XTextBox.Location = New System.Drawing.Point(6, 38)
        Me.RigidLow3XTextBox.Name = "RigidLow3XTextBox"
        Me.RigidLow3XTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidLow3XTextBox.Text = "1"
        '
        'GroupBox43
        '
        Me.GroupBox43.Controls.Add(Me.Label82)
        Me.GroupBox43.Controls.Add(Me.Label81)
        Me.GroupBox43.Controls.Add(Me.Label80)
        Me.GroupBox43.Controls.Add(Me.RigidBase2YTextBox)
        Me.GroupBox43.Controls.Add(Me.RigidBase2XTextBox)
        Me.GroupBox43.Controls.Add(Me.RigidBase3YTextBox)
        Me.GroupBox43.Controls.Add(Me.Label79)
        Me.GroupBox43.Controls.Add(Me.RigidBase3XTextBox)
        Me.GroupBox43.Location = New System.Drawing.Point(6, 82)
        Me.GroupBox43.Name = "GroupBox43"
        Me.GroupBox43.Size = New System.Drawing.Size(236, 63)
        Me.GroupBox43.Text = "43"
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(6, 16)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(14, 13)
        Me.Label82.Text = "82"
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(23, 16)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(14, 13)
        Me.Label81.Text = "81"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(40, 16)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(14, 13)
        Me.Label80.Text = "80"
        '
        'RigidBase2YTextBox
        '
        Me.RigidBase2YTextBox.Location = New System.Drawing.Point(57, 16)
        Me.RigidBase2YTextBox.Name = "RigidBase2YTextBox"
        Me.RigidBase2YTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidBase2YTextBox.Text = "0.7"
        '
        'RigidBase2XTextBox
        '
        Me.RigidBase2XTextBox.Location = New System.Drawing.Point(110, 16)
        Me.RigidBase2XTextBox.Name = "RigidBase2XTextBox"
        Me.RigidBase2XTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidBase2XTextBox.Text = "0.7"
        '
        'RigidBase3YTextBox
        '
        Me.RigidBase3YTextBox.Location = New System.Drawing.Point(163, 16)
        Me.RigidBase3YTextBox.Name = "RigidBase3YTextBox"
        Me.RigidBase3YTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidBase3YTextBox.Text = "0.7"
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(216, 16)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(14, 13)
        Me.Label79.Text = "79"
        '
        'RigidBase3XTextBox
        '
        Me.RigidBase3XTextBox.Location = New System.Drawing.Point(6, 38)
        Me.RigidBase3XTextBox.Name = "RigidBase3XTextBox"
        Me.RigidBase3XTextBox.Size = New System.Drawing.Size(50, 19)
        Me.RigidBase3XTextBox.Text = "0.7"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox65)
        Me.TabPage6.Controls.Add(Me.GroupBox45)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Text = "6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox65
        '
        Me.GroupBox65.Controls.Add(Me.GroupBox68)
        Me.GroupBox65.Controls.Add(Me.GroupBox66)
        Me.GroupBox65.Controls.Add(Me.GroupBox71)
        Me.GroupBox65.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox65.Name = "GroupBox65"
        Me.GroupBox65.Size = New System.Drawing.Size(231, 104)
        Me.GroupBox65.Text = "65"
        '
        'GroupBox68
        '
        Me.GroupBox68.Controls.Add(Me.RadioDXFＤＲＡＣＡＤ)
        Me.GroupBox68.Controls.Add(Me.RadioDXFＣＡＤ一般)
        Me.GroupBox68.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox68.Name = "GroupBox68"
        Me.GroupBox68.Size = New System.Drawing.Size(219, 38)
        Me.GroupBox68.Text = "68"
        '
        'RadioDXFＤＲＡＣＡＤ
        '
        Me.RadioDXFＤＲＡＣＡＤ.Location = New System.Drawing.Point(6, 16)
        Me.RadioDXFＤＲＡＣＡＤ.Name = "RadioDXFＤＲＡＣＡＤ"
        Me.RadioDXFＤＲＡＣＡＤ.Size = New System.Drawing.Size(108, 16)
        Me.RadioDXFＤＲＡＣＡＤ.Text = "DXFＤＲＡＣＡＤ"
        Me.RadioDXFＤＲＡＣＡＤ.Tag = 2
        '
        'RadioDXFＣＡＤ一般
        '
        Me.RadioDXFＣＡＤ一般.Location = New System.Drawing.Point(117, 16)
        Me.RadioDXFＣＡＤ一般.Name = "RadioDXFＣＡＤ一般"
        Me.RadioDXFＣＡＤ一般.Size = New System.Drawing.Size(96, 16)
        Me.RadioDXFＣＡＤ一般.Text = "DXFＣＡＤ一般"
        Me.RadioDXFＣＡＤ一般.Tag = 1
        '
        'GroupBox66
        '
        Me.GroupBox66.Controls.Add(Me.Label120)
        Me.GroupBox66.Controls.Add(Me.TextＤＸＦ柱幅)
        Me.GroupBox66.Location = New System.Drawing.Point(6, 57)
        Me.GroupBox66.Name = "GroupBox66"
        Me.GroupBox66.Size = New System.Drawing.Size(85, 41)
        Me.GroupBox66.Text = "66"
        '
        'Label120
        '
        Me.Label120.Location = New System.Drawing.Point(6, 16)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(20, 13)
        Me.Label120.Text = "120"
        '
        'TextＤＸＦ柱幅
        '
        Me.TextＤＸＦ柱幅.Location = New System.Drawing.Point(29, 16)
        Me.TextＤＸＦ柱幅.Name = "TextＤＸＦ柱幅"
        Me.TextＤＸＦ柱幅.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox71
        '
        Me.GroupBox71.Controls.Add(Me.Label118)
        Me.GroupBox71.Controls.Add(Me.TextＤＸＦ文字制限)
        Me.GroupBox71.Location = New System.Drawing.Point(94, 57)
        Me.GroupBox71.Name = "GroupBox71"
        Me.GroupBox71.Size = New System.Drawing.Size(85, 41)
        Me.GroupBox71.Text = "71"
        '
        'Label118
        '
        Me.Label118.Location = New System.Drawing.Point(6, 16)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(20, 13)
        Me.Label118.Text = "118"
        '
        'TextＤＸＦ文字制限
        '
        Me.TextＤＸＦ文字制限.Location = New System.Drawing.Point(29, 16)
        Me.TextＤＸＦ文字制限.Name = "TextＤＸＦ文字制限"
        Me.TextＤＸＦ文字制限.Size = New System.Drawing.Size(50, 19)
        '
        'GroupBox45
        '
        Me.GroupBox45.Location = New System.Drawing.Point(240, 6)
        Me.GroupBox45.Name = "GroupBox45"
        Me.GroupBox45.Size = New System.Drawing.Size(60, 26)
        Me.GroupBox45.Text = "45"
        '
        'Button設定
        '
        Me.Button設定.Location = New System.Drawing.Point(444, 386)
        Me.Button設定.Name = "Button設定"
        Me.Button設定.Size = New System.Drawing.Size(38, 23)
        Me.Button設定.Text = "設定"
        '
        'Buttonキャンセル
        '
        Me.Buttonキャンセル.Location = New System.Drawing.Point(488, 386)
        Me.Buttonキャンセル.Name = "Buttonキャンセル"
        Me.Buttonキャンセル.Size = New System.Drawing.Size(74, 23)
        Me.Buttonキャンセル.Text = "キャンセル"
        '
        'kankyo
        '
        Me.ClientSize = New System.Drawing.Size(580, 455)
        Me.Controls.Add(Me.GroupBox75)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button設定)
        Me.Controls.Add(Me.Buttonキャンセル)
        Me.Name = "kankyo"
        Me.Text = "kankyo"
        Me.GroupBox45.ResumeLayout(False)
        Me.GroupBox71.ResumeLayout(False)
        Me.GroupBox66.ResumeLayout(False)
        Me.GroupBox68.ResumeLayout(False)
        Me.GroupBox65.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox43.ResumeLayout(False)
        Me.GroupBox44.ResumeLayout(False)
        Me.GroupBox42.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox36.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox72.ResumeLayout(False)
        Me.GroupBox73.ResumeLayout(False)
        Me.GroupBox41.ResumeLayout(False)
        Me.Group壁仕様算定.ResumeLayout(False)
        Me.GroupBox38.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox40.ResumeLayout(False)
        Me.GroupBox81.ResumeLayout(False)
        Me.GroupBox80.ResumeLayout(False)
        Me.GroupBox79.ResumeLayout(False)
        Me.GroupBox39.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox77.ResumeLayout(False)
        Me.GroupBox37.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox29.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.GroupBox75.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
