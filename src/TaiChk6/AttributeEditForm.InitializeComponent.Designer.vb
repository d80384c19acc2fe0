Namespace TaiChk6
Partial Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.Button設定 = New System.Windows.Forms.Button()
        Me.Button終了 = New System.Windows.Forms.Button()
        Me.Group壁番号 = New System.Windows.Forms.GroupBox()
        Me.Radio壁複仕様20 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様19 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様18 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様17 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様16 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様15 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様14 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様13 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様12 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様11 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様10 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様09 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様08 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様07 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様06 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様05 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様04 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様03 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様02 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様01 = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様T = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様S = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様R = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様Q = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様P = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様O = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様N = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様M = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様L = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様K = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様J = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様I = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様H = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様G = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様F = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様E = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様D = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様C = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様B = New System.Windows.Forms.RadioButton()
        Me.Radio壁複仕様A = New System.Windows.Forms.RadioButton()
        Me.Check壁番号 = New System.Windows.Forms.CheckBox()
        Me.Group開口低減 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Radio開口種2 = New System.Windows.Forms.RadioButton()
        Me.Radio開口種1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Radio開口幅2 = New System.Windows.Forms.RadioButton()
        Me.Radio開口幅1 = New System.Windows.Forms.RadioButton()
        Me.Check開口低減の根拠 = New System.Windows.Forms.CheckBox()
        Me.Group開口低減方法面材高 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Text開口腰壁 = New System.Windows.Forms.TextBox()
        Me.Text開口垂れ壁 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Check開口低減方法 = New System.Windows.Forms.CheckBox()
        Me.Group接合部仕様 = New System.Windows.Forms.GroupBox()
        Me.Check接仕変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio接仕変4 = New System.Windows.Forms.RadioButton()
        Me.Radio接仕変3 = New System.Windows.Forms.RadioButton()
        Me.Radio接仕変2 = New System.Windows.Forms.RadioButton()
        Me.Radio接仕変1 = New System.Windows.Forms.RadioButton()
        Me.Check接合部仕様 = New System.Windows.Forms.CheckBox()
        Me.Radio接仕変21 = New System.Windows.Forms.RadioButton()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Text接合部短期引張 = New System.Windows.Forms.TextBox()
        Me.Button柱頭柱脚接合部説明 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Group基礎仕様 = New System.Windows.Forms.GroupBox()
        Me.Check基仕変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio基仕変3 = New System.Windows.Forms.RadioButton()
        Me.Radio基仕変2 = New System.Windows.Forms.RadioButton()
        Me.Radio基仕変1 = New System.Windows.Forms.RadioButton()
        Me.Check基礎仕様 = New System.Windows.Forms.CheckBox()
        Me.Group独立柱 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Radio柱材質3 = New System.Windows.Forms.RadioButton()
        Me.Radio柱材質2 = New System.Windows.Forms.RadioButton()
        Me.Radio柱材質1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Radio柱小径6 = New System.Windows.Forms.RadioButton()
        Me.Radio柱小径5 = New System.Windows.Forms.RadioButton()
        Me.Radio柱小径2 = New System.Windows.Forms.RadioButton()
        Me.Radio柱小径4 = New System.Windows.Forms.RadioButton()
        Me.Radio柱小径1 = New System.Windows.Forms.RadioButton()
        Me.Radio柱小径3 = New System.Windows.Forms.RadioButton()
        Me.Group制震金具 = New System.Windows.Forms.GroupBox()
        Me.Label制震金具 = New System.Windows.Forms.Label()
        Me.Button制震金具 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Text制震金具4 = New System.Windows.Forms.TextBox()
        Me.Text制震金具3 = New System.Windows.Forms.TextBox()
        Me.Text制震金具2 = New System.Windows.Forms.TextBox()
        Me.Text制震金具1 = New System.Windows.Forms.TextBox()
        Me.Combo制震金具 = New System.Windows.Forms.ComboBox()
        Me.Group垂腰壁 = New System.Windows.Forms.GroupBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.DropWallYLGroup = New System.Windows.Forms.GroupBox()
        Me.Radio垂壁LY2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁LY1 = New System.Windows.Forms.RadioButton()
        Me.DropWallYGroup = New System.Windows.Forms.GroupBox()
        Me.Radio垂壁厚Y3 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚Y2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚Y1 = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Radio垂壁厚Y6 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚Y5 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚Y4 = New System.Windows.Forms.RadioButton()
        Me.Group垂腰壁Y = New System.Windows.Forms.GroupBox()
        Me.Radio垂腰壁Y3 = New System.Windows.Forms.RadioButton()
        Me.Radio垂腰壁Y2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂腰壁Y1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.DropWallXLGroup = New System.Windows.Forms.GroupBox()
        Me.Radio垂壁LX2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁LX1 = New System.Windows.Forms.RadioButton()
        Me.DropWallXGroup = New System.Windows.Forms.GroupBox()
        Me.Radio垂壁厚X3 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚X2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚X1 = New System.Windows.Forms.RadioButton()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Radio垂壁厚X6 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚X5 = New System.Windows.Forms.RadioButton()
        Me.Radio垂壁厚X4 = New System.Windows.Forms.RadioButton()
        Me.Group垂腰壁X = New System.Windows.Forms.GroupBox()
        Me.Radio垂腰壁X3 = New System.Windows.Forms.RadioButton()
        Me.Radio垂腰壁X2 = New System.Windows.Forms.RadioButton()
        Me.Radio垂腰壁X1 = New System.Windows.Forms.RadioButton()
        Me.Group壁内法高 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Text壁内法高 = New System.Windows.Forms.TextBox()
        Me.Check壁内法高 = New System.Windows.Forms.CheckBox()
        Me.Buttonデフォルト横架材間複写 = New System.Windows.Forms.Button()
        Me.Group外面材要素高 = New System.Windows.Forms.GroupBox()
        Me.Check外面材要素高 = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Text外面材要素高 = New System.Windows.Forms.TextBox()
        Me.Group内面材要素高 = New System.Windows.Forms.GroupBox()
        Me.Check内面材要素高 = New System.Windows.Forms.CheckBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Text内面材要素高 = New System.Windows.Forms.TextBox()
        Me.Button計算 = New System.Windows.Forms.Button()
        Me.ListBox7 = New System.Windows.Forms.ListBox()
        Me.radioCount10v = New System.Windows.Forms.RadioButton()
        Me.Group基準点 = New System.Windows.Forms.GroupBox()
        Me.RadioBaseRd = New System.Windows.Forms.RadioButton()
        Me.RadioBaseCd = New System.Windows.Forms.RadioButton()
        Me.RadioBaseLd = New System.Windows.Forms.RadioButton()
        Me.RadioBaseRm = New System.Windows.Forms.RadioButton()
        Me.RadioBaseCm = New System.Windows.Forms.RadioButton()
        Me.RadioBaseLm = New System.Windows.Forms.RadioButton()
        Me.RadioBaseRu = New System.Windows.Forms.RadioButton()
        Me.RadioBaseCu = New System.Windows.Forms.RadioButton()
        Me.RadioBaseLu = New System.Windows.Forms.RadioButton()
        Me.Group大きさ = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Text斜め軸増減 = New System.Windows.Forms.TextBox()
        Me.TextYDirectionChange = New System.Windows.Forms.TextBox()
        Me.TextXDirectionChange = New System.Windows.Forms.TextBox()
        Me.Text斜め軸長 = New System.Windows.Forms.TextBox()
        Me.TextYDirectionLength = New System.Windows.Forms.TextBox()
        Me.TextXDirectionLength = New System.Windows.Forms.TextBox()
        Me.Group基準座標 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextYCoordOffset = New System.Windows.Forms.TextBox()
        Me.TextYCoordBase = New System.Windows.Forms.TextBox()
        Me.TextXCoordOffset = New System.Windows.Forms.TextBox()
        Me.TextXCoordBase = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButtonXDirection = New System.Windows.Forms.RadioButton()
        Me.RadioButtonYDirection = New System.Windows.Forms.RadioButton()
        Me.Group部屋種類 = New System.Windows.Forms.GroupBox()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.Group物置高 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label物置最大高 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Text物置高 = New System.Windows.Forms.TextBox()
        Me.Group部屋名 = New System.Windows.Forms.GroupBox()
        Me.ButtonRadio部屋名Bal = New System.Windows.Forms.Button()
        Me.Button部屋名削除 = New System.Windows.Forms.Button()
        Me.Button部屋名追加 = New System.Windows.Forms.Button()
        Me.Check部屋名非表示 = New System.Windows.Forms.CheckBox()
        Me.Combo部屋名 = New System.Windows.Forms.ComboBox()
        Me.Group筋かい方向 = New System.Windows.Forms.GroupBox()
        Me.Radio筋かい変更有 = New System.Windows.Forms.RadioButton()
        Me.Radio筋かい変更無 = New System.Windows.Forms.RadioButton()
        Me.Group帖数 = New System.Windows.Forms.GroupBox()
        Me.Radio帖数125 = New System.Windows.Forms.RadioButton()
        Me.Radio帖数10h = New System.Windows.Forms.RadioButton()
        Me.Radio帖数10v = New System.Windows.Forms.RadioButton()
        Me.Radio帖数8 = New System.Windows.Forms.RadioButton()
        Me.Radio帖数6h = New System.Windows.Forms.RadioButton()
        Me.Radio帖数6v = New System.Windows.Forms.RadioButton()
        Me.Radio帖数45 = New System.Windows.Forms.RadioButton()
        Me.Radio帖数3h = New System.Windows.Forms.RadioButton()
        Me.Radio帖数3v = New System.Windows.Forms.RadioButton()
        Me.Radio帖数2 = New System.Windows.Forms.RadioButton()
        Me.Radio帖数1h = New System.Windows.Forms.RadioButton()
        Me.Radio帖数1v = New System.Windows.Forms.RadioButton()
        Me.Radio帖数05 = New System.Windows.Forms.RadioButton()
        Me.Radio帖数直 = New System.Windows.Forms.RadioButton()
        Me.Group通芯名 = New System.Windows.Forms.GroupBox()
        Me.Label通り芯元 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Text任意軸名 = New System.Windows.Forms.TextBox()
        Me.Group回転 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Text回転角度 = New System.Windows.Forms.TextBox()
        Me.Check回転 = New System.Windows.Forms.CheckBox()
        Me.Group床属性 = New System.Windows.Forms.GroupBox()
        Me.Radio面積重心考慮無 = New System.Windows.Forms.RadioButton()
        Me.Radio面積考慮有重心考慮無 = New System.Windows.Forms.RadioButton()
        Me.Radio面積重心考慮有 = New System.Windows.Forms.RadioButton()
        Me.Group性能壁倍率 = New System.Windows.Forms.GroupBox()
        Me.Label性能壁倍率 = New System.Windows.Forms.Label()
        Me.Group水平構面 = New System.Windows.Forms.GroupBox()
        Me.Radio面材0 = New System.Windows.Forms.RadioButton()
        Me.Radio面材16 = New System.Windows.Forms.RadioButton()
        Me.Radio面材15 = New System.Windows.Forms.RadioButton()
        Me.Radio面材14 = New System.Windows.Forms.RadioButton()
        Me.Radio面材13 = New System.Windows.Forms.RadioButton()
        Me.Radio面材12 = New System.Windows.Forms.RadioButton()
        Me.Radio面材11 = New System.Windows.Forms.RadioButton()
        Me.Radio面材10 = New System.Windows.Forms.RadioButton()
        Me.Radio面材9 = New System.Windows.Forms.RadioButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Radio面材7 = New System.Windows.Forms.RadioButton()
        Me.Radio面材6 = New System.Windows.Forms.RadioButton()
        Me.Radio面材5 = New System.Windows.Forms.RadioButton()
        Me.Radio面材4 = New System.Windows.Forms.RadioButton()
        Me.Radio面材3 = New System.Windows.Forms.RadioButton()
        Me.Radio面材2 = New System.Windows.Forms.RadioButton()
        Me.Radio面材8 = New System.Windows.Forms.RadioButton()
        Me.Radio面材1 = New System.Windows.Forms.RadioButton()
        Me.Radio面材33 = New System.Windows.Forms.RadioButton()
        Me.Radio面材32 = New System.Windows.Forms.RadioButton()
        Me.Radio面材31 = New System.Windows.Forms.RadioButton()
        Me.Radio面材18 = New System.Windows.Forms.RadioButton()
        Me.Radio面材17 = New System.Windows.Forms.RadioButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Radio面材35 = New System.Windows.Forms.RadioButton()
        Me.Radio面材34 = New System.Windows.Forms.RadioButton()
        Me.Group火打梁 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label火打面積 = New System.Windows.Forms.Label()
        Me.Radio火打無 = New System.Windows.Forms.RadioButton()
        Me.Radio火打25 = New System.Windows.Forms.RadioButton()
        Me.Radio火打22 = New System.Windows.Forms.RadioButton()
        Me.Radio火打21 = New System.Windows.Forms.RadioButton()
        Me.Radio火打20 = New System.Windows.Forms.RadioButton()
        Me.Radio火打19 = New System.Windows.Forms.RadioButton()
        Me.Radio火打24 = New System.Windows.Forms.RadioButton()
        Me.Radio火打23 = New System.Windows.Forms.RadioButton()
        Me.Radio火打27 = New System.Windows.Forms.RadioButton()
        Me.Radio火打26 = New System.Windows.Forms.RadioButton()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label火打面積2 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label火打面積1 = New System.Windows.Forms.Label()
        Me.Group階高変更 = New System.Windows.Forms.GroupBox()
        Me.Text階高変更 = New System.Windows.Forms.TextBox()
        Me.Check横架材上端上端 = New System.Windows.Forms.CheckBox()
        Me.Button横架材上端上端 = New System.Windows.Forms.Button()
        Me.Buttonデフォルト横架上上複写 = New System.Windows.Forms.Button()
        Me.Group劣化程度2 = New System.Windows.Forms.GroupBox()
        Me.Check外劣変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio外劣変3 = New System.Windows.Forms.RadioButton()
        Me.Radio外劣変2 = New System.Windows.Forms.RadioButton()
        Me.Radio外劣変1 = New System.Windows.Forms.RadioButton()
        Me.Text外面劣化 = New System.Windows.Forms.TextBox()
        Me.Group劣化程度3 = New System.Windows.Forms.GroupBox()
        Me.Check中劣変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio中劣変3 = New System.Windows.Forms.RadioButton()
        Me.Radio中劣変2 = New System.Windows.Forms.RadioButton()
        Me.Radio中劣変1 = New System.Windows.Forms.RadioButton()
        Me.Text中面劣化 = New System.Windows.Forms.TextBox()
        Me.Group劣化程度4 = New System.Windows.Forms.GroupBox()
        Me.Check内劣変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio内劣変3 = New System.Windows.Forms.RadioButton()
        Me.Radio内劣変2 = New System.Windows.Forms.RadioButton()
        Me.Radio内劣変1 = New System.Windows.Forms.RadioButton()
        Me.Text内面劣化 = New System.Windows.Forms.TextBox()
        Me.Group劣化程度1 = New System.Windows.Forms.GroupBox()
        Me.Check軸劣変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio軸劣変3 = New System.Windows.Forms.RadioButton()
        Me.Radio軸劣変2 = New System.Windows.Forms.RadioButton()
        Me.Radio軸劣変1 = New System.Windows.Forms.RadioButton()
        Me.Group劣化程度 = New System.Windows.Forms.GroupBox()
        Me.Check劣化程度 = New System.Windows.Forms.CheckBox()
        Me.Check劣変改修 = New System.Windows.Forms.CheckBox()
        Me.Radio劣変3 = New System.Windows.Forms.RadioButton()
        Me.Radio劣変2 = New System.Windows.Forms.RadioButton()
        Me.Radio劣変1 = New System.Windows.Forms.RadioButton()
        Me.Button建告1460呼出 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Group壁番号.SuspendLayout()
        Me.Group開口低減.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Group開口低減方法面材高.SuspendLayout()
        Me.Group接合部仕様.SuspendLayout()
        Me.Group基礎仕様.SuspendLayout()
        Me.Group独立柱.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Group制震金具.SuspendLayout()
        Me.Group垂腰壁.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.DropWallYLGroup.SuspendLayout()
        Me.DropWallYGroup.SuspendLayout()
        Me.Group垂腰壁Y.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.DropWallXLGroup.SuspendLayout()
        Me.DropWallXGroup.SuspendLayout()
        Me.Group垂腰壁X.SuspendLayout()
        Me.Group壁内法高.SuspendLayout()
        Me.Group外面材要素高.SuspendLayout()
        Me.Group内面材要素高.SuspendLayout()
        Me.Group基準点.SuspendLayout()
        Me.Group大きさ.SuspendLayout()
        Me.Group基準座標.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Group部屋種類.SuspendLayout()
        Me.Group物置高.SuspendLayout()
        Me.Group部屋名.SuspendLayout()
        Me.Group筋かい方向.SuspendLayout()
        Me.Group帖数.SuspendLayout()
        Me.Group通芯名.SuspendLayout()
        Me.Group回転.SuspendLayout()
        Me.Group床属性.SuspendLayout()
        Me.Group性能壁倍率.SuspendLayout()
        Me.Group水平構面.SuspendLayout()
        Me.Group火打梁.SuspendLayout()
        Me.Group階高変更.SuspendLayout()
        Me.Group劣化程度2.SuspendLayout()
        Me.Group劣化程度3.SuspendLayout()
        Me.Group劣化程度4.SuspendLayout()
        Me.Group劣化程度1.SuspendLayout()
        Me.Group劣化程度.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button設定
        '
        Me.Button設定.Location = New System.Drawing.Point(6, 6)
        Me.Button設定.Name = "Button設定"
        Me.Button設定.Size = New System.Drawing.Size(38, 23)
        Me.Button設定.Text = "設定"
        Me.Button設定.Tag = 0
        '
        'Button終了
        '
        Me.Button終了.Location = New System.Drawing.Point(47, 6)
        Me.Button終了.Name = "Button終了"
        Me.Button終了.Size = New System.Drawing.Size(38, 23)
        Me.Button終了.Text = "終了"
        Me.Button終了.Tag = 1
        '
        'Group壁番号
        '
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様20)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様19)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様18)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様17)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様16)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様15)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様14)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様13)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様12)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様11)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様10)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様09)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様08)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様07)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様06)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様05)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様04)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様03)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様02)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様01)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様T)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様S)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様R)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様Q)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様P)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様O)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様N)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様M)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様L)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様K)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様J)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様I)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様H)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様G)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様F)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様E)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様D)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様C)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様B)
        Me.Group壁番号.Controls.Add(Me.Radio壁複仕様A)
        Me.Group壁番号.Controls.Add(Me.Check壁番号)
        Me.Group壁番号.Location = New System.Drawing.Point(88, 6)
        Me.Group壁番号.Name = "Group壁番号"
        Me.Group壁番号.Size = New System.Drawing.Size(124, 206)
        Me.Group壁番号.Text = "壁番号"
        Me.Group壁番号.Visible = False
        '
        'Radio壁複仕様20
        '
        Me.Radio壁複仕様20.Location = New System.Drawing.Point(6, 16)
        Me.Radio壁複仕様20.Name = "Radio壁複仕様20"
        Me.Radio壁複仕様20.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様20.Text = "20"
        Me.Radio壁複仕様20.Tag = 20
        '
        'Radio壁複仕様19
        '
        Me.Radio壁複仕様19.Location = New System.Drawing.Point(34, 16)
        Me.Radio壁複仕様19.Name = "Radio壁複仕様19"
        Me.Radio壁複仕様19.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様19.Text = "19"
        Me.Radio壁複仕様19.Tag = 19
        '
        'Radio壁複仕様18
        '
        Me.Radio壁複仕様18.Location = New System.Drawing.Point(62, 16)
        Me.Radio壁複仕様18.Name = "Radio壁複仕様18"
        Me.Radio壁複仕様18.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様18.Text = "18"
        Me.Radio壁複仕様18.Tag = 18
        '
        'Radio壁複仕様17
        '
        Me.Radio壁複仕様17.Location = New System.Drawing.Point(90, 16)
        Me.Radio壁複仕様17.Name = "Radio壁複仕様17"
        Me.Radio壁複仕様17.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様17.Text = "17"
        Me.Radio壁複仕様17.Tag = 17
        '
        'Radio壁複仕様16
        '
        Me.Radio壁複仕様16.Location = New System.Drawing.Point(6, 33)
        Me.Radio壁複仕様16.Name = "Radio壁複仕様16"
        Me.Radio壁複仕様16.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様16.Text = "16"
        Me.Radio壁複仕様16.Tag = 16
        '
        'Radio壁複仕様15
        '
        Me.Radio壁複仕様15.Location = New System.Drawing.Point(34, 33)
        Me.Radio壁複仕様15.Name = "Radio壁複仕様15"
        Me.Radio壁複仕様15.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様15.Text = "15"
        Me.Radio壁複仕様15.Tag = 15
        '
        'Radio壁複仕様14
        '
        Me.Radio壁複仕様14.Location = New System.Drawing.Point(62, 33)
        Me.Radio壁複仕様14.Name = "Radio壁複仕様14"
        Me.Radio壁複仕様14.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様14.Text = "14"
        Me.Radio壁複仕様14.Tag = 14
        '
        'Radio壁複仕様13
        '
        Me.Radio壁複仕様13.Location = New System.Drawing.Point(90, 33)
        Me.Radio壁複仕様13.Name = "Radio壁複仕様13"
        Me.Radio壁複仕様13.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様13.Text = "13"
        Me.Radio壁複仕様13.Tag = 13
        '
        'Radio壁複仕様12
        '
        Me.Radio壁複仕様12.Location = New System.Drawing.Point(6, 50)
        Me.Radio壁複仕様12.Name = "Radio壁複仕様12"
        Me.Radio壁複仕様12.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様12.Text = "12"
        Me.Radio壁複仕様12.Tag = 12
        '
        'Radio壁複仕様11
        '
        Me.Radio壁複仕様11.Location = New System.Drawing.Point(34, 50)
        Me.Radio壁複仕様11.Name = "Radio壁複仕様11"
        Me.Radio壁複仕様11.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様11.Text = "11"
        Me.Radio壁複仕様11.Tag = 11
        '
        'Radio壁複仕様10
        '
        Me.Radio壁複仕様10.Location = New System.Drawing.Point(62, 50)
        Me.Radio壁複仕様10.Name = "Radio壁複仕様10"
        Me.Radio壁複仕様10.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様10.Text = "10"
        Me.Radio壁複仕様10.Tag = 10
        '
        'Radio壁複仕様09
        '
        Me.Radio壁複仕様09.Location = New System.Drawing.Point(90, 50)
        Me.Radio壁複仕様09.Name = "Radio壁複仕様09"
        Me.Radio壁複仕様09.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様09.Text = "09"
        Me.Radio壁複仕様09.Tag = 9
        '
        'Radio壁複仕様08
        '
        Me.Radio壁複仕様08.Location = New System.Drawing.Point(6, 67)
        Me.Radio壁複仕様08.Name = "Radio壁複仕様08"
        Me.Radio壁複仕様08.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様08.Text = "08"
        Me.Radio壁複仕様08.Tag = 8
        '
        'Radio壁複仕様07
        '
        Me.Radio壁複仕様07.Location = New System.Drawing.Point(34, 67)
        Me.Radio壁複仕様07.Name = "Radio壁複仕様07"
        Me.Radio壁複仕様07.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様07.Text = "07"
        Me.Radio壁複仕様07.Tag = 7
        '
        'Radio壁複仕様06
        '
        Me.Radio壁複仕様06.Location = New System.Drawing.Point(62, 67)
        Me.Radio壁複仕様06.Name = "Radio壁複仕様06"
        Me.Radio壁複仕様06.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様06.Text = "06"
        Me.Radio壁複仕様06.Tag = 6
        '
        'Radio壁複仕様05
        '
        Me.Radio壁複仕様05.Location = New System.Drawing.Point(90, 67)
        Me.Radio壁複仕様05.Name = "Radio壁複仕様05"
        Me.Radio壁複仕様05.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様05.Text = "05"
        Me.Radio壁複仕様05.Tag = 5
        '
        'Radio壁複仕様04
        '
        Me.Radio壁複仕様04.Location = New System.Drawing.Point(6, 84)
        Me.Radio壁複仕様04.Name = "Radio壁複仕様04"
        Me.Radio壁複仕様04.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様04.Text = "04"
        Me.Radio壁複仕様04.Tag = 4
        '
        'Radio壁複仕様03
        '
        Me.Radio壁複仕様03.Location = New System.Drawing.Point(34, 84)
        Me.Radio壁複仕様03.Name = "Radio壁複仕様03"
        Me.Radio壁複仕様03.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様03.Text = "03"
        Me.Radio壁複仕様03.Tag = 3
        '
        'Radio壁複仕様02
        '
        Me.Radio壁複仕様02.Location = New System.Drawing.Point(62, 84)
        Me.Radio壁複仕様02.Name = "Radio壁複仕様02"
        Me.Radio壁複仕様02.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様02.Text = "02"
        Me.Radio壁複仕様02.Tag = 2
        '
        'Radio壁複仕様01
        '
        Me.Radio壁複仕様01.Location = New System.Drawing.Point(90, 84)
        Me.Radio壁複仕様01.Name = "Radio壁複仕様01"
        Me.Radio壁複仕様01.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様01.Text = "01"
        Me.Radio壁複仕様01.Tag = 1
        '
        'Radio壁複仕様T
        '
        Me.Radio壁複仕様T.Location = New System.Drawing.Point(6, 101)
        Me.Radio壁複仕様T.Name = "Radio壁複仕様T"
        Me.Radio壁複仕様T.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様T.Text = "T"
        Me.Radio壁複仕様T.Tag = 40
        '
        'Radio壁複仕様S
        '
        Me.Radio壁複仕様S.Location = New System.Drawing.Point(34, 101)
        Me.Radio壁複仕様S.Name = "Radio壁複仕様S"
        Me.Radio壁複仕様S.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様S.Text = "S"
        Me.Radio壁複仕様S.Tag = 39
        '
        'Radio壁複仕様R
        '
        Me.Radio壁複仕様R.Location = New System.Drawing.Point(62, 101)
        Me.Radio壁複仕様R.Name = "Radio壁複仕様R"
        Me.Radio壁複仕様R.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様R.Text = "R"
        Me.Radio壁複仕様R.Tag = 38
        '
        'Radio壁複仕様Q
        '
        Me.Radio壁複仕様Q.Location = New System.Drawing.Point(90, 101)
        Me.Radio壁複仕様Q.Name = "Radio壁複仕様Q"
        Me.Radio壁複仕様Q.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様Q.Text = "Q"
        Me.Radio壁複仕様Q.Tag = 37
        '
        'Radio壁複仕様P
        '
        Me.Radio壁複仕様P.Location = New System.Drawing.Point(6, 118)
        Me.Radio壁複仕様P.Name = "Radio壁複仕様P"
        Me.Radio壁複仕様P.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様P.Text = "P"
        Me.Radio壁複仕様P.Tag = 36
        '
        'Radio壁複仕様O
        '
        Me.Radio壁複仕様O.Location = New System.Drawing.Point(34, 118)
        Me.Radio壁複仕様O.Name = "Radio壁複仕様O"
        Me.Radio壁複仕様O.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様O.Text = "O"
        Me.Radio壁複仕様O.Tag = 35
        '
        'Radio壁複仕様N
        '
        Me.Radio壁複仕様N.Location = New System.Drawing.Point(62, 118)
        Me.Radio壁複仕様N.Name = "Radio壁複仕様N"
        Me.Radio壁複仕様N.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様N.Text = "N"
        Me.Radio壁複仕様N.Tag = 34
        '
        'Radio壁複仕様M
        '
        Me.Radio壁複仕様M.Location = New System.Drawing.Point(90, 118)
        Me.Radio壁複仕様M.Name = "Radio壁複仕様M"
        Me.Radio壁複仕様M.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様M.Text = "M"
        Me.Radio壁複仕様M.Tag = 33
        '
        'Radio壁複仕様L
        '
        Me.Radio壁複仕様L.Location = New System.Drawing.Point(6, 135)
        Me.Radio壁複仕様L.Name = "Radio壁複仕様L"
        Me.Radio壁複仕様L.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様L.Text = "L"
        Me.Radio壁複仕様L.Tag = 32
        '
        'Radio壁複仕様K
        '
        Me.Radio壁複仕様K.Location = New System.Drawing.Point(34, 135)
        Me.Radio壁複仕様K.Name = "Radio壁複仕様K"
        Me.Radio壁複仕様K.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様K.Text = "K"
        Me.Radio壁複仕様K.Tag = 31
        '
        'Radio壁複仕様J
        '
        Me.Radio壁複仕様J.Location = New System.Drawing.Point(62, 135)
        Me.Radio壁複仕様J.Name = "Radio壁複仕様J"
        Me.Radio壁複仕様J.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様J.Text = "J"
        Me.Radio壁複仕様J.Tag = 30
        '
        'Radio壁複仕様I
        '
        Me.Radio壁複仕様I.Location = New System.Drawing.Point(90, 135)
        Me.Radio壁複仕様I.Name = "Radio壁複仕様I"
        Me.Radio壁複仕様I.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様I.Text = "I"
        Me.Radio壁複仕様I.Tag = 29
        '
        'Radio壁複仕様H
        '
        Me.Radio壁複仕様H.Location = New System.Drawing.Point(6, 152)
        Me.Radio壁複仕様H.Name = "Radio壁複仕様H"
        Me.Radio壁複仕様H.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様H.Text = "H"
        Me.Radio壁複仕様H.Tag = 28
        '
        'Radio壁複仕様G
        '
        Me.Radio壁複仕様G.Location = New System.Drawing.Point(34, 152)
        Me.Radio壁複仕様G.Name = "Radio壁複仕様G"
        Me.Radio壁複仕様G.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様G.Text = "G"
        Me.Radio壁複仕様G.Tag = 27
        '
        'Radio壁複仕様F
        '
        Me.Radio壁複仕様F.Location = New System.Drawing.Point(62, 152)
        Me.Radio壁複仕様F.Name = "Radio壁複仕様F"
        Me.Radio壁複仕様F.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様F.Text = "F"
        Me.Radio壁複仕様F.Tag = 26
        '
        'Radio壁複仕様E
        '
        Me.Radio壁複仕様E.Location = New System.Drawing.Point(90, 152)
        Me.Radio壁複仕様E.Name = "Radio壁複仕様E"
        Me.Radio壁複仕様E.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様E.Text = "E"
        Me.Radio壁複仕様E.Tag = 25
        '
        'Radio壁複仕様D
        '
        Me.Radio壁複仕様D.Location = New System.Drawing.Point(6, 169)
        Me.Radio壁複仕様D.Name = "Radio壁複仕様D"
        Me.Radio壁複仕様D.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様D.Text = "D"
        Me.Radio壁複仕様D.Tag = 24
        '
        'Radio壁複仕様C
        '
        Me.Radio壁複仕様C.Location = New System.Drawing.Point(34, 169)
        Me.Radio壁複仕様C.Name = "Radio壁複仕様C"
        Me.Radio壁複仕様C.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様C.Text = "C"
        Me.Radio壁複仕様C.Tag = 23
        '
        'Radio壁複仕様B
        '
        Me.Radio壁複仕様B.Location = New System.Drawing.Point(62, 169)
        Me.Radio壁複仕様B.Name = "Radio壁複仕様B"
        Me.Radio壁複仕様B.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様B.Text = "B"
        Me.Radio壁複仕様B.Tag = 22
        '
        'Radio壁複仕様A
        '
        Me.Radio壁複仕様A.Location = New System.Drawing.Point(90, 169)
        Me.Radio壁複仕様A.Name = "Radio壁複仕様A"
        Me.Radio壁複仕様A.Size = New System.Drawing.Size(28, 16)
        Me.Radio壁複仕様A.Text = "A"
        Me.Radio壁複仕様A.Tag = 21
        '
        'Check壁番号
        '
        Me.Check壁番号.Location = New System.Drawing.Point(6, 186)
        Me.Check壁番号.Name = "Check壁番号"
        Me.Check壁番号.Size = New System.Drawing.Size(54, 16)
        Me.Check壁番号.Text = "壁番号"
        Me.Check壁番号.Visible = False
        '
        'Group開口低減
        '
        Me.Group開口低減.Controls.Add(Me.GroupBox4)
        Me.Group開口低減.Controls.Add(Me.GroupBox3)
        Me.Group開口低減.Controls.Add(Me.Check開口低減の根拠)
        Me.Group開口低減.Controls.Add(Me.Group開口低減方法面材高)
        Me.Group開口低減.Location = New System.Drawing.Point(6, 275)
        Me.Group開口低減.Name = "Group開口低減"
        Me.Group開口低減.Size = New System.Drawing.Size(300, 123)
        Me.Group開口低減.Text = "開口低減"
        Me.Group開口低減.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Radio開口種2)
        Me.GroupBox4.Controls.Add(Me.Radio開口種1)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(135, 38)
        Me.GroupBox4.Text = "4"
        '
        'Radio開口種2
        '
        Me.Radio開口種2.Location = New System.Drawing.Point(6, 16)
        Me.Radio開口種2.Name = "Radio開口種2"
        Me.Radio開口種2.Size = New System.Drawing.Size(60, 16)
        Me.Radio開口種2.Text = "開口種2"
        Me.Radio開口種2.Tag = 1
        '
        'Radio開口種1
        '
        Me.Radio開口種1.Location = New System.Drawing.Point(69, 16)
        Me.Radio開口種1.Name = "Radio開口種1"
        Me.Radio開口種1.Size = New System.Drawing.Size(60, 16)
        Me.Radio開口種1.Text = "開口種1"
        Me.Radio開口種1.Tag = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Radio開口幅2)
        Me.GroupBox3.Controls.Add(Me.Radio開口幅1)
        Me.GroupBox3.Location = New System.Drawing.Point(144, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(135, 38)
        Me.GroupBox3.Text = "3"
        '
        'Radio開口幅2
        '
        Me.Radio開口幅2.Location = New System.Drawing.Point(6, 16)
        Me.Radio開口幅2.Name = "Radio開口幅2"
        Me.Radio開口幅2.Size = New System.Drawing.Size(60, 16)
        Me.Radio開口幅2.Text = "開口幅2"
        '
        'Radio開口幅1
        '
        Me.Radio開口幅1.Location = New System.Drawing.Point(69, 16)
        Me.Radio開口幅1.Name = "Radio開口幅1"
        Me.Radio開口幅1.Size = New System.Drawing.Size(60, 16)
        Me.Radio開口幅1.Text = "開口幅1"
        '
        'Check開口低減の根拠
        '
        Me.Check開口低減の根拠.Location = New System.Drawing.Point(6, 57)
        Me.Check開口低減の根拠.Name = "Check開口低減の根拠"
        Me.Check開口低減の根拠.Size = New System.Drawing.Size(102, 16)
        Me.Check開口低減の根拠.Text = "開口低減の根拠"
        Me.Check開口低減の根拠.Visible = False
        '
        'Group開口低減方法面材高
        '
        Me.Group開口低減方法面材高.Controls.Add(Me.Label34)
        Me.Group開口低減方法面材高.Controls.Add(Me.Label33)
        Me.Group開口低減方法面材高.Controls.Add(Me.Text開口腰壁)
        Me.Group開口低減方法面材高.Controls.Add(Me.Text開口垂れ壁)
        Me.Group開口低減方法面材高.Controls.Add(Me.Label32)
        Me.Group開口低減方法面材高.Controls.Add(Me.Label29)
        Me.Group開口低減方法面材高.Controls.Add(Me.Check開口低減方法)
        Me.Group開口低減方法面材高.Location = New System.Drawing.Point(111, 57)
        Me.Group開口低減方法面材高.Name = "Group開口低減方法面材高"
        Me.Group開口低減方法面材高.Size = New System.Drawing.Size(183, 60)
        Me.Group開口低減方法面材高.Text = "開口低減方法面材高"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(6, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(14, 13)
        Me.Label34.Text = "34"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(23, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 13)
        Me.Label33.Text = "33"
        '
        'Text開口腰壁
        '
        Me.Text開口腰壁.Location = New System.Drawing.Point(40, 16)
        Me.Text開口腰壁.Name = "Text開口腰壁"
        Me.Text開口腰壁.Size = New System.Drawing.Size(50, 19)
        '
        'Text開口垂れ壁
        '
        Me.Text開口垂れ壁.Location = New System.Drawing.Point(93, 16)
        Me.Text開口垂れ壁.Name = "Text開口垂れ壁"
        Me.Text開口垂れ壁.Size = New System.Drawing.Size(50, 19)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(146, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(14, 13)
        Me.Label32.Text = "32"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(163, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(14, 13)
        Me.Label29.Text = "29"
        '
        'Check開口低減方法
        '
        Me.Check開口低減方法.Location = New System.Drawing.Point(6, 38)
        Me.Check開口低減方法.Name = "Check開口低減方法"
        Me.Check開口低減方法.Size = New System.Drawing.Size(90, 16)
        Me.Check開口低減方法.Text = "開口低減方法"
        '
        'Group接合部仕様
        '
        Me.Group接合部仕様.Controls.Add(Me.Check接仕変改修)
        Me.Group接合部仕様.Controls.Add(Me.Radio接仕変4)
        Me.Group接合部仕様.Controls.Add(Me.Radio接仕変3)
        Me.Group接合部仕様.Controls.Add(Me.Radio接仕変2)
        Me.Group接合部仕様.Controls.Add(Me.Radio接仕変1)
        Me.Group接合部仕様.Controls.Add(Me.Check接合部仕様)
        Me.Group接合部仕様.Controls.Add(Me.Radio接仕変21)
        Me.Group接合部仕様.Controls.Add(Me.Label27)
        Me.Group接合部仕様.Controls.Add(Me.Text接合部短期引張)
        Me.Group接合部仕様.Controls.Add(Me.Button柱頭柱脚接合部説明)
        Me.Group接合部仕様.Controls.Add(Me.Label28)
        Me.Group接合部仕様.Controls.Add(Me.TextBox1)
        Me.Group接合部仕様.Controls.Add(Me.Button建告1460呼出)
        Me.Group接合部仕様.Location = New System.Drawing.Point(6, 401)
        Me.Group接合部仕様.Name = "Group接合部仕様"
        Me.Group接合部仕様.Size = New System.Drawing.Size(134, 95)
        Me.Group接合部仕様.Text = "接合部仕様"
        '
        'Check接仕変改修
        '
        Me.Check接仕変改修.Location = New System.Drawing.Point(6, 14)
        Me.Check接仕変改修.Name = "Check接仕変改修"
        Me.Check接仕変改修.Size = New System.Drawing.Size(78, 16)
        Me.Check接仕変改修.Text = "接仕変改修"
        '
        'Radio接仕変4
        '
        Me.Radio接仕変4.Location = New System.Drawing.Point(87, 14)
        Me.Radio接仕変4.Name = "Radio接仕変4"
        Me.Radio接仕変4.Size = New System.Drawing.Size(24, 16)
        Me.Radio接仕変4.Text = "4"
        '
        'Radio接仕変3
        '
        Me.Radio接仕変3.Location = New System.Drawing.Point(6, 31)
        Me.Radio接仕変3.Name = "Radio接仕変3"
        Me.Radio接仕変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio接仕変3.Text = "3"
        '
        'Radio接仕変2
        '
        Me.Radio接仕変2.Location = New System.Drawing.Point(33, 31)
        Me.Radio接仕変2.Name = "Radio接仕変2"
        Me.Radio接仕変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio接仕変2.Text = "2"
        '
        'Radio接仕変1
        '
        Me.Radio接仕変1.Location = New System.Drawing.Point(60, 31)
        Me.Radio接仕変1.Name = "Radio接仕変1"
        Me.Radio接仕変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio接仕変1.Text = "1"
        '
        'Check接合部仕様
        '
        Me.Check接合部仕様.Location = New System.Drawing.Point(6, 48)
        Me.Check接合部仕様.Name = "Check接合部仕様"
        Me.Check接合部仕様.Size = New System.Drawing.Size(16, 16)
        Me.Check接合部仕様.Text = "接合部仕様"
        Me.Check接合部仕様.Visible = False
        '
        'Radio接仕変21
        '
        Me.Radio接仕変21.Location = New System.Drawing.Point(87, 31)
        Me.Radio接仕変21.Name = "Radio接仕変21"
        Me.Radio接仕変21.Size = New System.Drawing.Size(30, 16)
        Me.Radio接仕変21.Text = "21"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(23, 51)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(14, 13)
        Me.Label27.Text = "27"
        '
        'Text接合部短期引張
        '
        Me.Text接合部短期引張.Location = New System.Drawing.Point(38, 48)
        Me.Text接合部短期引張.Name = "Text接合部短期引張"
        Me.Text接合部短期引張.Size = New System.Drawing.Size(38, 19)
        '
        'Button柱頭柱脚接合部説明
        '
        Me.Button柱頭柱脚接合部説明.Location = New System.Drawing.Point(6, 70)
        Me.Button柱頭柱脚接合部説明.Name = "Button柱頭柱脚接合部説明"
        Me.Button柱頭柱脚接合部説明.Size = New System.Drawing.Size(60, 21)
        Me.Button柱頭柱脚接合部説明.Text = "柱頭柱脚接合部説明"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(78, 51)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(14, 13)
        Me.Label28.Text = "28"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(94, 48)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(36, 19)
        '
        'Group基礎仕様
        '
        Me.Group基礎仕様.Controls.Add(Me.Check基仕変改修)
        Me.Group基礎仕様.Controls.Add(Me.Radio基仕変3)
        Me.Group基礎仕様.Controls.Add(Me.Radio基仕変2)
        Me.Group基礎仕様.Controls.Add(Me.Radio基仕変1)
        Me.Group基礎仕様.Controls.Add(Me.Check基礎仕様)
        Me.Group基礎仕様.Location = New System.Drawing.Point(143, 401)
        Me.Group基礎仕様.Name = "Group基礎仕様"
        Me.Group基礎仕様.Size = New System.Drawing.Size(66, 95)
        Me.Group基礎仕様.Text = "基礎仕様"
        '
        'Check基仕変改修
        '
        Me.Check基仕変改修.Location = New System.Drawing.Point(6, 16)
        Me.Check基仕変改修.Name = "Check基仕変改修"
        Me.Check基仕変改修.Size = New System.Drawing.Size(54, 16)
        Me.Check基仕変改修.Text = "基仕変改修"
        '
        'Radio基仕変3
        '
        Me.Radio基仕変3.Location = New System.Drawing.Point(6, 35)
        Me.Radio基仕変3.Name = "Radio基仕変3"
        Me.Radio基仕変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio基仕変3.Text = "3"
        Me.Radio基仕変3.Tag = 2
        '
        'Radio基仕変2
        '
        Me.Radio基仕変2.Location = New System.Drawing.Point(33, 35)
        Me.Radio基仕変2.Name = "Radio基仕変2"
        Me.Radio基仕変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio基仕変2.Text = "2"
        Me.Radio基仕変2.Tag = 1
        '
        'Radio基仕変1
        '
        Me.Radio基仕変1.Location = New System.Drawing.Point(6, 54)
        Me.Radio基仕変1.Name = "Radio基仕変1"
        Me.Radio基仕変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio基仕変1.Text = "1"
        Me.Radio基仕変1.Tag = 0
        '
        'Check基礎仕様
        '
        Me.Check基礎仕様.Location = New System.Drawing.Point(6, 73)
        Me.Check基礎仕様.Name = "Check基礎仕様"
        Me.Check基礎仕様.Size = New System.Drawing.Size(54, 16)
        Me.Check基礎仕様.Text = "基礎仕様"
        Me.Check基礎仕様.Visible = False
        '
        'Group独立柱
        '
        Me.Group独立柱.Controls.Add(Me.GroupBox9)
        Me.Group独立柱.Controls.Add(Me.GroupBox8)
        Me.Group独立柱.Location = New System.Drawing.Point(6, 550)
        Me.Group独立柱.Name = "Group独立柱"
        Me.Group独立柱.Size = New System.Drawing.Size(183, 101)
        Me.Group独立柱.Text = "独立柱"
        Me.Group独立柱.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Radio柱材質3)
        Me.GroupBox9.Controls.Add(Me.Radio柱材質2)
        Me.GroupBox9.Controls.Add(Me.Radio柱材質1)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(90, 38)
        Me.GroupBox9.Text = "9"
        '
        'Radio柱材質3
        '
        Me.Radio柱材質3.Location = New System.Drawing.Point(6, 16)
        Me.Radio柱材質3.Name = "Radio柱材質3"
        Me.Radio柱材質3.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱材質3.Text = "3"
        Me.Radio柱材質3.Tag = 2
        '
        'Radio柱材質2
        '
        Me.Radio柱材質2.Location = New System.Drawing.Point(33, 16)
        Me.Radio柱材質2.Name = "Radio柱材質2"
        Me.Radio柱材質2.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱材質2.Text = "2"
        Me.Radio柱材質2.Tag = 1
        '
        'Radio柱材質1
        '
        Me.Radio柱材質1.Location = New System.Drawing.Point(60, 16)
        Me.Radio柱材質1.Name = "Radio柱材質1"
        Me.Radio柱材質1.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱材質1.Text = "1"
        Me.Radio柱材質1.Tag = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Radio柱小径6)
        Me.GroupBox8.Controls.Add(Me.Radio柱小径5)
        Me.GroupBox8.Controls.Add(Me.Radio柱小径2)
        Me.GroupBox8.Controls.Add(Me.Radio柱小径4)
        Me.GroupBox8.Controls.Add(Me.Radio柱小径1)
        Me.GroupBox8.Controls.Add(Me.Radio柱小径3)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 57)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(171, 38)
        Me.GroupBox8.Text = "8"
        '
        'Radio柱小径6
        '
        Me.Radio柱小径6.Location = New System.Drawing.Point(6, 16)
        Me.Radio柱小径6.Name = "Radio柱小径6"
        Me.Radio柱小径6.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径6.Text = "6"
        Me.Radio柱小径6.Tag = 5
        '
        'Radio柱小径5
        '
        Me.Radio柱小径5.Location = New System.Drawing.Point(33, 16)
        Me.Radio柱小径5.Name = "Radio柱小径5"
        Me.Radio柱小径5.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径5.Text = "5"
        Me.Radio柱小径5.Tag = 4
        '
        'Radio柱小径2
        '
        Me.Radio柱小径2.Location = New System.Drawing.Point(60, 16)
        Me.Radio柱小径2.Name = "Radio柱小径2"
        Me.Radio柱小径2.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径2.Text = "2"
        Me.Radio柱小径2.Tag = 1
        '
        'Radio柱小径4
        '
        Me.Radio柱小径4.Location = New System.Drawing.Point(87, 16)
        Me.Radio柱小径4.Name = "Radio柱小径4"
        Me.Radio柱小径4.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径4.Text = "4"
        Me.Radio柱小径4.Tag = 3
        '
        'Radio柱小径1
        '
        Me.Radio柱小径1.Location = New System.Drawing.Point(114, 16)
        Me.Radio柱小径1.Name = "Radio柱小径1"
        Me.Radio柱小径1.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径1.Text = "1"
        Me.Radio柱小径1.Tag = 0
        '
        'Radio柱小径3
        '
        Me.Radio柱小径3.Location = New System.Drawing.Point(141, 16)
        Me.Radio柱小径3.Name = "Radio柱小径3"
        Me.Radio柱小径3.Size = New System.Drawing.Size(24, 16)
        Me.Radio柱小径3.Text = "3"
        Me.Radio柱小径3.Tag = 2
        '
        'Group制震金具
        '
        Me.Group制震金具.Controls.Add(Me.Label制震金具)
        Me.Group制震金具.Controls.Add(Me.Button制震金具)
        Me.Group制震金具.Controls.Add(Me.Label17)
        Me.Group制震金具.Controls.Add(Me.Label10)
        Me.Group制震金具.Controls.Add(Me.Label7)
        Me.Group制震金具.Controls.Add(Me.Text制震金具4)
        Me.Group制震金具.Controls.Add(Me.Text制震金具3)
        Me.Group制震金具.Controls.Add(Me.Text制震金具2)
        Me.Group制震金具.Controls.Add(Me.Text制震金具1)
        Me.Group制震金具.Controls.Add(Me.Combo制震金具)
        Me.Group制震金具.Location = New System.Drawing.Point(6, 654)
        Me.Group制震金具.Name = "Group制震金具"
        Me.Group制震金具.Size = New System.Drawing.Size(185, 90)
        Me.Group制震金具.Text = "制震金具"
        '
        'Label制震金具
        '
        Me.Label制震金具.Location = New System.Drawing.Point(6, 16)
        Me.Label制震金具.Name = "Label制震金具"
        Me.Label制震金具.Size = New System.Drawing.Size(50, 13)
        Me.Label制震金具.Text = "制震金具"
        '
        'Button制震金具
        '
        Me.Button制震金具.Location = New System.Drawing.Point(59, 16)
        Me.Button制震金具.Name = "Button制震金具"
        Me.Button制震金具.Size = New System.Drawing.Size(62, 23)
        Me.Button制震金具.Text = "制震金具"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(124, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(14, 13)
        Me.Label17.Text = "17"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(141, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 13)
        Me.Label10.Text = "10"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(158, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(12, 13)
        Me.Label7.Text = "7"
        '
        'Text制震金具4
        '
        Me.Text制震金具4.Location = New System.Drawing.Point(6, 42)
        Me.Text制震金具4.Name = "Text制震金具4"
        Me.Text制震金具4.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震金具3
        '
        Me.Text制震金具3.Location = New System.Drawing.Point(59, 42)
        Me.Text制震金具3.Name = "Text制震金具3"
        Me.Text制震金具3.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震金具2
        '
        Me.Text制震金具2.Location = New System.Drawing.Point(112, 42)
        Me.Text制震金具2.Name = "Text制震金具2"
        Me.Text制震金具2.Size = New System.Drawing.Size(50, 19)
        '
        'Text制震金具1
        '
        Me.Text制震金具1.Location = New System.Drawing.Point(6, 64)
        Me.Text制震金具1.Name = "Text制震金具1"
        Me.Text制震金具1.Size = New System.Drawing.Size(50, 19)
        '
        'Combo制震金具
        '
        Me.Combo制震金具.Location = New System.Drawing.Point(59, 64)
        Me.Combo制震金具.Name = "Combo制震金具"
        Me.Combo制震金具.Size = New System.Drawing.Size(120, 20)
        '
        'Group垂腰壁
        '
        Me.Group垂腰壁.Controls.Add(Me.GroupBox13)
        Me.Group垂腰壁.Controls.Add(Me.GroupBox10)
        Me.Group垂腰壁.Location = New System.Drawing.Point(6, 747)
        Me.Group垂腰壁.Name = "Group垂腰壁"
        Me.Group垂腰壁.Size = New System.Drawing.Size(215, 347)
        Me.Group垂腰壁.Text = "垂腰壁"
        Me.Group垂腰壁.Visible = False
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.DropWallYLGroup)
        Me.GroupBox13.Controls.Add(Me.DropWallYGroup)
        Me.GroupBox13.Controls.Add(Me.Group垂腰壁Y)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(203, 161)
        Me.GroupBox13.Text = "13"
        '
        'DropWallYLGroup
        '
        Me.DropWallYLGroup.Controls.Add(Me.Radio垂壁LY2)
        Me.DropWallYLGroup.Controls.Add(Me.Radio垂壁LY1)
        Me.DropWallYLGroup.Location = New System.Drawing.Point(6, 16)
        Me.DropWallYLGroup.Name = "DropWallYLGroup"
        Me.DropWallYLGroup.Size = New System.Drawing.Size(135, 38)
        Me.DropWallYLGroup.Text = "DropWallYL"
        '
        'Radio垂壁LY2
        '
        Me.Radio垂壁LY2.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂壁LY2.Name = "Radio垂壁LY2"
        Me.Radio垂壁LY2.Size = New System.Drawing.Size(60, 16)
        Me.Radio垂壁LY2.Text = "垂壁LY2"
        Me.Radio垂壁LY2.Tag = 1
        '
        'Radio垂壁LY1
        '
        Me.Radio垂壁LY1.Location = New System.Drawing.Point(69, 16)
        Me.Radio垂壁LY1.Name = "Radio垂壁LY1"
        Me.Radio垂壁LY1.Size = New System.Drawing.Size(60, 16)
        Me.Radio垂壁LY1.Text = "垂壁LY1"
        Me.Radio垂壁LY1.Tag = 0
        '
        'DropWallYGroup
        '
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y3)
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y2)
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y1)
        Me.DropWallYGroup.Controls.Add(Me.Label18)
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y6)
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y5)
        Me.DropWallYGroup.Controls.Add(Me.Radio垂壁厚Y4)
        Me.DropWallYGroup.Location = New System.Drawing.Point(6, 57)
        Me.DropWallYGroup.Name = "DropWallYGroup"
        Me.DropWallYGroup.Size = New System.Drawing.Size(191, 57)
        Me.DropWallYGroup.Text = "DropWallY"
        '
        'Radio垂壁厚Y3
        '
        Me.Radio垂壁厚Y3.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂壁厚Y3.Name = "Radio垂壁厚Y3"
        Me.Radio垂壁厚Y3.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y3.Text = "Y3"
        Me.Radio垂壁厚Y3.Tag = 2
        '
        'Radio垂壁厚Y2
        '
        Me.Radio垂壁厚Y2.Location = New System.Drawing.Point(39, 16)
        Me.Radio垂壁厚Y2.Name = "Radio垂壁厚Y2"
        Me.Radio垂壁厚Y2.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y2.Text = "Y2"
        Me.Radio垂壁厚Y2.Tag = 1
        '
        'Radio垂壁厚Y1
        '
        Me.Radio垂壁厚Y1.Location = New System.Drawing.Point(72, 16)
        Me.Radio垂壁厚Y1.Name = "Radio垂壁厚Y1"
        Me.Radio垂壁厚Y1.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y1.Text = "Y1"
        Me.Radio垂壁厚Y1.Tag = 0
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(105, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 13)
        Me.Label18.Text = "18"
        '
        'Radio垂壁厚Y6
        '
        Me.Radio垂壁厚Y6.Location = New System.Drawing.Point(122, 16)
        Me.Radio垂壁厚Y6.Name = "Radio垂壁厚Y6"
        Me.Radio垂壁厚Y6.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y6.Text = "Y6"
        Me.Radio垂壁厚Y6.Tag = 5
        '
        'Radio垂壁厚Y5
        '
        Me.Radio垂壁厚Y5.Location = New System.Drawing.Point(155, 16)
        Me.Radio垂壁厚Y5.Name = "Radio垂壁厚Y5"
        Me.Radio垂壁厚Y5.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y5.Text = "Y5"
        Me.Radio垂壁厚Y5.Tag = 4
        '
        'Radio垂壁厚Y4
        '
        Me.Radio垂壁厚Y4.Location = New System.Drawing.Point(6, 35)
        Me.Radio垂壁厚Y4.Name = "Radio垂壁厚Y4"
        Me.Radio垂壁厚Y4.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚Y4.Text = "Y4"
        Me.Radio垂壁厚Y4.Tag = 3
        '
        'Group垂腰壁Y
        '
        Me.Group垂腰壁Y.Controls.Add(Me.Radio垂腰壁Y3)
        Me.Group垂腰壁Y.Controls.Add(Me.Radio垂腰壁Y2)
        Me.Group垂腰壁Y.Controls.Add(Me.Radio垂腰壁Y1)
        Me.Group垂腰壁Y.Location = New System.Drawing.Point(6, 117)
        Me.Group垂腰壁Y.Name = "Group垂腰壁Y"
        Me.Group垂腰壁Y.Size = New System.Drawing.Size(108, 38)
        Me.Group垂腰壁Y.Text = "垂腰壁Y"
        Me.Group垂腰壁Y.Visible = False
        '
        'Radio垂腰壁Y3
        '
        Me.Radio垂腰壁Y3.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂腰壁Y3.Name = "Radio垂腰壁Y3"
        Me.Radio垂腰壁Y3.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁Y3.Text = "Y3"
        Me.Radio垂腰壁Y3.Tag = 2
        '
        'Radio垂腰壁Y2
        '
        Me.Radio垂腰壁Y2.Location = New System.Drawing.Point(39, 16)
        Me.Radio垂腰壁Y2.Name = "Radio垂腰壁Y2"
        Me.Radio垂腰壁Y2.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁Y2.Text = "Y2"
        Me.Radio垂腰壁Y2.Tag = 1
        '
        'Radio垂腰壁Y1
        '
        Me.Radio垂腰壁Y1.Location = New System.Drawing.Point(72, 16)
        Me.Radio垂腰壁Y1.Name = "Radio垂腰壁Y1"
        Me.Radio垂腰壁Y1.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁Y1.Text = "Y1"
        Me.Radio垂腰壁Y1.Tag = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.DropWallXLGroup)
        Me.GroupBox10.Controls.Add(Me.DropWallXGroup)
        Me.GroupBox10.Controls.Add(Me.Group垂腰壁X)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 180)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(203, 161)
        Me.GroupBox10.Text = "10"
        '
        'DropWallXLGroup
        '
        Me.DropWallXLGroup.Controls.Add(Me.Radio垂壁LX2)
        Me.DropWallXLGroup.Controls.Add(Me.Radio垂壁LX1)
        Me.DropWallXLGroup.Location = New System.Drawing.Point(6, 16)
        Me.DropWallXLGroup.Name = "DropWallXLGroup"
        Me.DropWallXLGroup.Size = New System.Drawing.Size(135, 38)
        Me.DropWallXLGroup.Text = "DropWallXL"
        '
        'Radio垂壁LX2
        '
        Me.Radio垂壁LX2.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂壁LX2.Name = "Radio垂壁LX2"
        Me.Radio垂壁LX2.Size = New System.Drawing.Size(60, 16)
        Me.Radio垂壁LX2.Text = "垂壁LX2"
        Me.Radio垂壁LX2.Tag = 1
        '
        'Radio垂壁LX1
        '
        Me.Radio垂壁LX1.Location = New System.Drawing.Point(69, 16)
        Me.Radio垂壁LX1.Name = "Radio垂壁LX1"
        Me.Radio垂壁LX1.Size = New System.Drawing.Size(60, 16)
        Me.Radio垂壁LX1.Text = "垂壁LX1"
        Me.Radio垂壁LX1.Tag = 0
        '
        'DropWallXGroup
        '
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X3)
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X2)
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X1)
        Me.DropWallXGroup.Controls.Add(Me.Label19)
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X6)
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X5)
        Me.DropWallXGroup.Controls.Add(Me.Radio垂壁厚X4)
        Me.DropWallXGroup.Location = New System.Drawing.Point(6, 57)
        Me.DropWallXGroup.Name = "DropWallXGroup"
        Me.DropWallXGroup.Size = New System.Drawing.Size(191, 57)
        Me.DropWallXGroup.Text = "DropWallX"
        '
        'Radio垂壁厚X3
        '
        Me.Radio垂壁厚X3.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂壁厚X3.Name = "Radio垂壁厚X3"
        Me.Radio垂壁厚X3.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X3.Text = "X3"
        Me.Radio垂壁厚X3.Tag = 2
        '
        'Radio垂壁厚X2
        '
        Me.Radio垂壁厚X2.Location = New System.Drawing.Point(39, 16)
        Me.Radio垂壁厚X2.Name = "Radio垂壁厚X2"
        Me.Radio垂壁厚X2.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X2.Text = "X2"
        Me.Radio垂壁厚X2.Tag = 1
        '
        'Radio垂壁厚X1
        '
        Me.Radio垂壁厚X1.Location = New System.Drawing.Point(72, 16)
        Me.Radio垂壁厚X1.Name = "Radio垂壁厚X1"
        Me.Radio垂壁厚X1.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X1.Text = "X1"
        Me.Radio垂壁厚X1.Tag = 0
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(105, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(14, 13)
        Me.Label19.Text = "19"
        '
        'Radio垂壁厚X6
        '
        Me.Radio垂壁厚X6.Location = New System.Drawing.Point(122, 16)
        Me.Radio垂壁厚X6.Name = "Radio垂壁厚X6"
        Me.Radio垂壁厚X6.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X6.Text = "X6"
        Me.Radio垂壁厚X6.Tag = 5
        '
        'Radio垂壁厚X5
        '
        Me.Radio垂壁厚X5.Location = New System.Drawing.Point(155, 16)
        Me.Radio垂壁厚X5.Name = "Radio垂壁厚X5"
        Me.Radio垂壁厚X5.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X5.Text = "X5"
        Me.Radio垂壁厚X5.Tag = 4
        '
        'Radio垂壁厚X4
        '
        Me.Radio垂壁厚X4.Location = New System.Drawing.Point(6, 35)
        Me.Radio垂壁厚X4.Name = "Radio垂壁厚X4"
        Me.Radio垂壁厚X4.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂壁厚X4.Text = "X4"
        Me.Radio垂壁厚X4.Tag = 3
        '
        'Group垂腰壁X
        '
        Me.Group垂腰壁X.Controls.Add(Me.Radio垂腰壁X3)
        Me.Group垂腰壁X.Controls.Add(Me.Radio垂腰壁X2)
        Me.Group垂腰壁X.Controls.Add(Me.Radio垂腰壁X1)
        Me.Group垂腰壁X.Location = New System.Drawing.Point(6, 117)
        Me.Group垂腰壁X.Name = "Group垂腰壁X"
        Me.Group垂腰壁X.Size = New System.Drawing.Size(108, 38)
        Me.Group垂腰壁X.Text = "垂腰壁X"
        Me.Group垂腰壁X.Visible = False
        '
        'Radio垂腰壁X3
        '
        Me.Radio垂腰壁X3.Location = New System.Drawing.Point(6, 16)
        Me.Radio垂腰壁X3.Name = "Radio垂腰壁X3"
        Me.Radio垂腰壁X3.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁X3.Text = "X3"
        Me.Radio垂腰壁X3.Tag = 2
        '
        'Radio垂腰壁X2
        '
        Me.Radio垂腰壁X2.Location = New System.Drawing.Point(39, 16)
        Me.Radio垂腰壁X2.Name = "Radio垂腰壁X2"
        Me.Radio垂腰壁X2.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁X2.Text = "X2"
        Me.Radio垂腰壁X2.Tag = 1
        '
        'Radio垂腰壁X1
        '
        Me.Radio垂腰壁X1.Location = New System.Drawing.Point(72, 16)
        Me.Radio垂腰壁X1.Name = "Radio垂腰壁X1"
        Me.Radio垂腰壁X1.Size = New System.Drawing.Size(30, 16)
        Me.Radio垂腰壁X1.Text = "X1"
        Me.Radio垂腰壁X1.Tag = 0
        '
        'Group壁内法高
        '
        Me.Group壁内法高.Controls.Add(Me.Label22)
        Me.Group壁内法高.Controls.Add(Me.Text壁内法高)
        Me.Group壁内法高.Controls.Add(Me.Check壁内法高)
        Me.Group壁内法高.Controls.Add(Me.Buttonデフォルト横架材間複写)
        Me.Group壁内法高.Location = New System.Drawing.Point(6, 1097)
        Me.Group壁内法高.Name = "Group壁内法高"
        Me.Group壁内法高.Size = New System.Drawing.Size(67, 76)
        Me.Group壁内法高.Text = "壁内法高"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(49, 38)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 13)
        Me.Label22.Text = "22"
        '
        'Text壁内法高
        '
        Me.Text壁内法高.Location = New System.Drawing.Point(6, 35)
        Me.Text壁内法高.Name = "Text壁内法高"
        Me.Text壁内法高.Size = New System.Drawing.Size(40, 19)
        '
        'Check壁内法高
        '
        Me.Check壁内法高.Location = New System.Drawing.Point(6, 16)
        Me.Check壁内法高.Name = "Check壁内法高"
        Me.Check壁内法高.Size = New System.Drawing.Size(58, 16)
        Me.Check壁内法高.Text = "壁内法高"
        Me.Check壁内法高.Visible = False
        '
        'Buttonデフォルト横架材間複写
        '
        Me.Buttonデフォルト横架材間複写.Location = New System.Drawing.Point(6, 56)
        Me.Buttonデフォルト横架材間複写.Name = "Buttonデフォルト横架材間複写"
        Me.Buttonデフォルト横架材間複写.Size = New System.Drawing.Size(55, 18)
        Me.Buttonデフォルト横架材間複写.Text = "デフォルト横架材間複写"
        '
        'Group外面材要素高
        '
        Me.Group外面材要素高.Controls.Add(Me.Check外面材要素高)
        Me.Group外面材要素高.Controls.Add(Me.Label25)
        Me.Group外面材要素高.Controls.Add(Me.Text外面材要素高)
        Me.Group外面材要素高.Location = New System.Drawing.Point(167, 1097)
        Me.Group外面材要素高.Name = "Group外面材要素高"
        Me.Group外面材要素高.Size = New System.Drawing.Size(66, 76)
        Me.Group外面材要素高.Text = "外面材要素高"
        '
        'Check外面材要素高
        '
        Me.Check外面材要素高.Location = New System.Drawing.Point(6, 16)
        Me.Check外面材要素高.Name = "Check外面材要素高"
        Me.Check外面材要素高.Size = New System.Drawing.Size(54, 16)
        Me.Check外面材要素高.Text = "外面材要素高"
        Me.Check外面材要素高.Visible = False
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 13)
        Me.Label25.Text = "25"
        '
        'Text外面材要素高
        '
        Me.Text外面材要素高.Location = New System.Drawing.Point(6, 51)
        Me.Text外面材要素高.Name = "Text外面材要素高"
        Me.Text外面材要素高.Size = New System.Drawing.Size(50, 19)
        '
        'Group内面材要素高
        '
        Me.Group内面材要素高.Controls.Add(Me.Check内面材要素高)
        Me.Group内面材要素高.Controls.Add(Me.Label26)
        Me.Group内面材要素高.Controls.Add(Me.Text内面材要素高)
        Me.Group内面材要素高.Location = New System.Drawing.Point(6, 1202)
        Me.Group内面材要素高.Name = "Group内面材要素高"
        Me.Group内面材要素高.Size = New System.Drawing.Size(66, 76)
        Me.Group内面材要素高.Text = "内面材要素高"
        '
        'Check内面材要素高
        '
        Me.Check内面材要素高.Location = New System.Drawing.Point(6, 16)
        Me.Check内面材要素高.Name = "Check内面材要素高"
        Me.Check内面材要素高.Size = New System.Drawing.Size(54, 16)
        Me.Check内面材要素高.Text = "内面材要素高"
        Me.Check内面材要素高.Visible = False
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(14, 13)
        Me.Label26.Text = "26"
        '
        'Text内面材要素高
        '
        Me.Text内面材要素高.Location = New System.Drawing.Point(6, 51)
        Me.Text内面材要素高.Name = "Text内面材要素高"
        Me.Text内面材要素高.Size = New System.Drawing.Size(50, 19)
        '
        'Button計算
        '
        Me.Button計算.Location = New System.Drawing.Point(111, 1202)
        Me.Button計算.Name = "Button計算"
        Me.Button計算.Size = New System.Drawing.Size(38, 23)
        Me.Button計算.Text = "計算"
        Me.Button計算.Visible = False
        '
        'ListBox7
        '
        Me.ListBox7.Location = New System.Drawing.Point(6, 1281)
        Me.ListBox7.Name = "ListBox7"
        Me.ListBox7.Size = New System.Drawing.Size(300, 30)
        '
        'radioCount10v
        '
        Me.radioCount10v.Location = New System.Drawing.Point(6, 1314)
        Me.radioCount10v.Name = "radioCount10v"
        Me.radioCount10v.Size = New System.Drawing.Size(96, 16)
        Me.radioCount10v.Text = "radioCount10v"
        '
        'Group基準点
        '
        Me.Group基準点.Controls.Add(Me.RadioBaseRd)
        Me.Group基準点.Controls.Add(Me.RadioBaseCd)
        Me.Group基準点.Controls.Add(Me.RadioBaseLd)
        Me.Group基準点.Controls.Add(Me.RadioBaseRm)
        Me.Group基準点.Controls.Add(Me.RadioBaseCm)
        Me.Group基準点.Controls.Add(Me.RadioBaseLm)
        Me.Group基準点.Controls.Add(Me.RadioBaseRu)
        Me.Group基準点.Controls.Add(Me.RadioBaseCu)
        Me.Group基準点.Controls.Add(Me.RadioBaseLu)
        Me.Group基準点.Location = New System.Drawing.Point(105, 1314)
        Me.Group基準点.Name = "Group基準点"
        Me.Group基準点.Size = New System.Drawing.Size(108, 76)
        Me.Group基準点.Text = "基準点"
        Me.Group基準点.Visible = False
        '
        'RadioBaseRd
        '
        Me.RadioBaseRd.Location = New System.Drawing.Point(6, 16)
        Me.RadioBaseRd.Name = "RadioBaseRd"
        Me.RadioBaseRd.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseRd.Text = "Rd"
        Me.RadioBaseRd.Tag = 6
        '
        'RadioBaseCd
        '
        Me.RadioBaseCd.Location = New System.Drawing.Point(39, 16)
        Me.RadioBaseCd.Name = "RadioBaseCd"
        Me.RadioBaseCd.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseCd.Text = "Cd"
        Me.RadioBaseCd.Tag = 2
        '
        'RadioBaseLd
        '
        Me.RadioBaseLd.Location = New System.Drawing.Point(72, 16)
        Me.RadioBaseLd.Name = "RadioBaseLd"
        Me.RadioBaseLd.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseLd.Text = "Ld"
        Me.RadioBaseLd.Tag = 7
        '
        'RadioBaseRm
        '
        Me.RadioBaseRm.Location = New System.Drawing.Point(6, 35)
        Me.RadioBaseRm.Name = "RadioBaseRm"
        Me.RadioBaseRm.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseRm.Text = "Rm"
        Me.RadioBaseRm.Tag = 4
        '
        'RadioBaseCm
        '
        Me.RadioBaseCm.Location = New System.Drawing.Point(39, 35)
        Me.RadioBaseCm.Name = "RadioBaseCm"
        Me.RadioBaseCm.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseCm.Text = "Cm"
        Me.RadioBaseCm.Tag = 0
        '
        'RadioBaseLm
        '
        Me.RadioBaseLm.Location = New System.Drawing.Point(72, 35)
        Me.RadioBaseLm.Name = "RadioBaseLm"
        Me.RadioBaseLm.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseLm.Text = "Lm"
        Me.RadioBaseLm.Tag = 3
        '
        'RadioBaseRu
        '
        Me.RadioBaseRu.Location = New System.Drawing.Point(6, 54)
        Me.RadioBaseRu.Name = "RadioBaseRu"
        Me.RadioBaseRu.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseRu.Text = "Ru"
        Me.RadioBaseRu.Tag = 5
        '
        'RadioBaseCu
        '
        Me.RadioBaseCu.Location = New System.Drawing.Point(39, 54)
        Me.RadioBaseCu.Name = "RadioBaseCu"
        Me.RadioBaseCu.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseCu.Text = "Cu"
        Me.RadioBaseCu.Tag = 1
        '
        'RadioBaseLu
        '
        Me.RadioBaseLu.Location = New System.Drawing.Point(72, 54)
        Me.RadioBaseLu.Name = "RadioBaseLu"
        Me.RadioBaseLu.Size = New System.Drawing.Size(30, 16)
        Me.RadioBaseLu.Text = "Lu"
        Me.RadioBaseLu.Tag = 8
        '
        'Group大きさ
        '
        Me.Group大きさ.Controls.Add(Me.Button6)
        Me.Group大きさ.Controls.Add(Me.Button3)
        Me.Group大きさ.Controls.Add(Me.Button5)
        Me.Group大きさ.Controls.Add(Me.Button2)
        Me.Group大きさ.Controls.Add(Me.Button4)
        Me.Group大きさ.Controls.Add(Me.Button7)
        Me.Group大きさ.Controls.Add(Me.Label4)
        Me.Group大きさ.Controls.Add(Me.Label3)
        Me.Group大きさ.Controls.Add(Me.Label2)
        Me.Group大きさ.Controls.Add(Me.Button1)
        Me.Group大きさ.Controls.Add(Me.Text斜め軸増減)
        Me.Group大きさ.Controls.Add(Me.TextYDirectionChange)
        Me.Group大きさ.Controls.Add(Me.TextXDirectionChange)
        Me.Group大きさ.Controls.Add(Me.Text斜め軸長)
        Me.Group大きさ.Controls.Add(Me.TextYDirectionLength)
        Me.Group大きさ.Controls.Add(Me.TextXDirectionLength)
        Me.Group大きさ.Location = New System.Drawing.Point(6, 1393)
        Me.Group大きさ.Name = "Group大きさ"
        Me.Group大きさ.Size = New System.Drawing.Size(210, 85)
        Me.Group大きさ.Text = "大きさ"
        Me.Group大きさ.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(151, 58)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(23, 23)
        Me.Button6.Text = "6"
        Me.Button6.Tag = 6
        Me.Button6.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(126, 58)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(23, 23)
        Me.Button3.Text = "3"
        Me.Button3.Tag = 3
        Me.Button3.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(151, 36)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(23, 23)
        Me.Button5.Text = "5"
        Me.Button5.Tag = 5
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(126, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 23)
        Me.Button2.Text = "2"
        Me.Button2.Tag = 2
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(151, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(23, 23)
        Me.Button4.Text = "4"
        Me.Button4.Tag = 4
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(176, 58)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(23, 23)
        Me.Button7.Text = "7"
        Me.Button7.Tag = 7
        Me.Button7.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(58, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(58, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.Text = "3"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(58, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 13)
        Me.Label2.Text = "2"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(126, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 23)
        Me.Button1.Text = "1"
        Me.Button1.Tag = 1
        '
        'Text斜め軸増減
        '
        Me.Text斜め軸増減.Location = New System.Drawing.Point(74, 60)
        Me.Text斜め軸増減.Name = "Text斜め軸増減"
        Me.Text斜め軸増減.Size = New System.Drawing.Size(50, 19)
        Me.Text斜め軸増減.Visible = False
        '
        'TextYDirectionChange
        '
        Me.TextYDirectionChange.Location = New System.Drawing.Point(74, 38)
        Me.TextYDirectionChange.Name = "TextYDirectionChange"
        Me.TextYDirectionChange.Size = New System.Drawing.Size(50, 19)
        '
        'TextXDirectionChange
        '
        Me.TextXDirectionChange.Location = New System.Drawing.Point(74, 16)
        Me.TextXDirectionChange.Name = "TextXDirectionChange"
        Me.TextXDirectionChange.Size = New System.Drawing.Size(50, 19)
        '
        'Text斜め軸長
        '
        Me.Text斜め軸長.Location = New System.Drawing.Point(6, 60)
        Me.Text斜め軸長.Name = "Text斜め軸長"
        Me.Text斜め軸長.Size = New System.Drawing.Size(50, 19)
        Me.Text斜め軸長.Visible = False
        '
        'TextYDirectionLength
        '
        Me.TextYDirectionLength.Location = New System.Drawing.Point(6, 38)
        Me.TextYDirectionLength.Name = "TextYDirectionLength"
        Me.TextYDirectionLength.Size = New System.Drawing.Size(50, 19)
        '
        'TextXDirectionLength
        '
        Me.TextXDirectionLength.Location = New System.Drawing.Point(6, 16)
        Me.TextXDirectionLength.Name = "TextXDirectionLength"
        Me.TextXDirectionLength.Size = New System.Drawing.Size(50, 19)
        '
        'Group基準座標
        '
        Me.Group基準座標.Controls.Add(Me.Label6)
        Me.Group基準座標.Controls.Add(Me.Label5)
        Me.Group基準座標.Controls.Add(Me.TextYCoordOffset)
        Me.Group基準座標.Controls.Add(Me.TextYCoordBase)
        Me.Group基準座標.Controls.Add(Me.TextXCoordOffset)
        Me.Group基準座標.Controls.Add(Me.TextXCoordBase)
        Me.Group基準座標.Location = New System.Drawing.Point(6, 1489)
        Me.Group基準座標.Name = "Group基準座標"
        Me.Group基準座標.Size = New System.Drawing.Size(198, 63)
        Me.Group基準座標.Text = "基準座標"
        Me.Group基準座標.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.Text = "6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(21, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 13)
        Me.Label5.Text = "5"
        '
        'TextYCoordOffset
        '
        Me.TextYCoordOffset.Location = New System.Drawing.Point(36, 16)
        Me.TextYCoordOffset.Name = "TextYCoordOffset"
        Me.TextYCoordOffset.Size = New System.Drawing.Size(50, 19)
        '
        'TextYCoordBase
        '
        Me.TextYCoordBase.Location = New System.Drawing.Point(89, 16)
        Me.TextYCoordBase.Name = "TextYCoordBase"
        Me.TextYCoordBase.Size = New System.Drawing.Size(50, 19)
        '
        'TextXCoordOffset
        '
        Me.TextXCoordOffset.Location = New System.Drawing.Point(142, 16)
        Me.TextXCoordOffset.Name = "TextXCoordOffset"
        Me.TextXCoordOffset.Size = New System.Drawing.Size(50, 19)
        '
        'TextXCoordBase
        '
        Me.TextXCoordBase.Location = New System.Drawing.Point(6, 38)
        Me.TextXCoordBase.Name = "TextXCoordBase"
        Me.TextXCoordBase.Size = New System.Drawing.Size(50, 19)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonXDirection)
        Me.Panel1.Controls.Add(Me.RadioButtonYDirection)
        Me.Panel1.Location = New System.Drawing.Point(207, 1489)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(84, 41)
        '
        'RadioButtonXDirection
        '
        Me.RadioButtonXDirection.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonXDirection.Name = "RadioButtonXDirection"
        Me.RadioButtonXDirection.Size = New System.Drawing.Size(78, 16)
        Me.RadioButtonXDirection.Text = "XDirection"
        Me.RadioButtonXDirection.Tag = 0
        '
        'RadioButtonYDirection
        '
        Me.RadioButtonYDirection.Location = New System.Drawing.Point(3, 22)
        Me.RadioButtonYDirection.Name = "RadioButtonYDirection"
        Me.RadioButtonYDirection.Size = New System.Drawing.Size(78, 16)
        Me.RadioButtonYDirection.Text = "YDirection"
        Me.RadioButtonYDirection.Tag = 1
        '
        'Group部屋種類
        '
        Me.Group部屋種類.Controls.Add(Me.RadioButton13)
        Me.Group部屋種類.Controls.Add(Me.RadioButton12)
        Me.Group部屋種類.Controls.Add(Me.RadioButton11)
        Me.Group部屋種類.Controls.Add(Me.RadioButton10)
        Me.Group部屋種類.Controls.Add(Me.RadioButton9)
        Me.Group部屋種類.Location = New System.Drawing.Point(6, 1555)
        Me.Group部屋種類.Name = "Group部屋種類"
        Me.Group部屋種類.Size = New System.Drawing.Size(108, 57)
        Me.Group部屋種類.Text = "部屋種類"
        Me.Group部屋種類.Visible = False
        '
        'RadioButton13
        '
        Me.RadioButton13.Location = New System.Drawing.Point(6, 16)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(30, 16)
        Me.RadioButton13.Text = "13"
        Me.RadioButton13.Tag = 4
        '
        'RadioButton12
        '
        Me.RadioButton12.Location = New System.Drawing.Point(39, 16)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(30, 16)
        Me.RadioButton12.Text = "12"
        Me.RadioButton12.Tag = 3
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(72, 16)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(30, 16)
        Me.RadioButton11.Text = "11"
        Me.RadioButton11.Tag = 2
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(6, 35)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(30, 16)
        Me.RadioButton10.Text = "10"
        Me.RadioButton10.Tag = 1
        '
        'RadioButton9
        '
        Me.RadioButton9.Location = New System.Drawing.Point(39, 35)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(24, 16)
        Me.RadioButton9.Text = "9"
        Me.RadioButton9.Tag = 0
        '
        'Group物置高
        '
        Me.Group物置高.Controls.Add(Me.Label11)
        Me.Group物置高.Controls.Add(Me.Label物置最大高)
        Me.Group物置高.Controls.Add(Me.Label9)
        Me.Group物置高.Controls.Add(Me.Label8)
        Me.Group物置高.Controls.Add(Me.Text物置高)
        Me.Group物置高.Location = New System.Drawing.Point(117, 1555)
        Me.Group物置高.Name = "Group物置高"
        Me.Group物置高.Size = New System.Drawing.Size(174, 41)
        Me.Group物置高.Text = "物置高"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 13)
        Me.Label11.Text = "11"
        '
        'Label物置最大高
        '
        Me.Label物置最大高.Location = New System.Drawing.Point(23, 16)
        Me.Label物置最大高.Name = "Label物置最大高"
        Me.Label物置最大高.Size = New System.Drawing.Size(62, 13)
        Me.Label物置最大高.Text = "物置最大高"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(88, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 13)
        Me.Label9.Text = "9"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(103, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 13)
        Me.Label8.Text = "8"
        '
        'Text物置高
        '
        Me.Text物置高.Location = New System.Drawing.Point(118, 16)
        Me.Text物置高.Name = "Text物置高"
        Me.Text物置高.Size = New System.Drawing.Size(50, 19)
        '
        'Group部屋名
        '
        Me.Group部屋名.Controls.Add(Me.ButtonRadio部屋名Bal)
        Me.Group部屋名.Controls.Add(Me.Button部屋名削除)
        Me.Group部屋名.Controls.Add(Me.Button部屋名追加)
        Me.Group部屋名.Controls.Add(Me.Check部屋名非表示)
        Me.Group部屋名.Controls.Add(Me.Combo部屋名)
        Me.Group部屋名.Location = New System.Drawing.Point(6, 1615)
        Me.Group部屋名.Name = "Group部屋名"
        Me.Group部屋名.Size = New System.Drawing.Size(124, 81)
        Me.Group部屋名.Text = "部屋名"
        '
        'ButtonRadio部屋名Bal
        '
        Me.ButtonRadio部屋名Bal.Location = New System.Drawing.Point(6, 38)
        Me.ButtonRadio部屋名Bal.Name = "ButtonRadio部屋名Bal"
        Me.ButtonRadio部屋名Bal.Size = New System.Drawing.Size(54, 20)
        Me.ButtonRadio部屋名Bal.Text = "Radio部屋名Bal"
        Me.ButtonRadio部屋名Bal.Tag = 2
        '
        'Button部屋名削除
        '
        Me.Button部屋名削除.Location = New System.Drawing.Point(63, 38)
        Me.Button部屋名削除.Name = "Button部屋名削除"
        Me.Button部屋名削除.Size = New System.Drawing.Size(55, 20)
        Me.Button部屋名削除.Text = "部屋名削除"
        Me.Button部屋名削除.Tag = 1
        '
        'Button部屋名追加
        '
        Me.Button部屋名追加.Location = New System.Drawing.Point(6, 59)
        Me.Button部屋名追加.Name = "Button部屋名追加"
        Me.Button部屋名追加.Size = New System.Drawing.Size(54, 19)
        Me.Button部屋名追加.Text = "部屋名追加"
        Me.Button部屋名追加.Tag = 0
        '
        'Check部屋名非表示
        '
        Me.Check部屋名非表示.Location = New System.Drawing.Point(63, 60)
        Me.Check部屋名非表示.Name = "Check部屋名非表示"
        Me.Check部屋名非表示.Size = New System.Drawing.Size(55, 16)
        Me.Check部屋名非表示.Text = "部屋名非表示"
        '
        'Combo部屋名
        '
        Me.Combo部屋名.Location = New System.Drawing.Point(6, 16)
        Me.Combo部屋名.Name = "Combo部屋名"
        Me.Combo部屋名.Size = New System.Drawing.Size(112, 20)
        '
        'Group筋かい方向
        '
        Me.Group筋かい方向.Controls.Add(Me.Radio筋かい変更有)
        Me.Group筋かい方向.Controls.Add(Me.Radio筋かい変更無)
        Me.Group筋かい方向.Location = New System.Drawing.Point(6, 1712)
        Me.Group筋かい方向.Name = "Group筋かい方向"
        Me.Group筋かい方向.Size = New System.Drawing.Size(195, 38)
        Me.Group筋かい方向.Text = "筋かい方向"
        '
        'Radio筋かい変更有
        '
        Me.Radio筋かい変更有.Location = New System.Drawing.Point(6, 16)
        Me.Radio筋かい変更有.Name = "Radio筋かい変更有"
        Me.Radio筋かい変更有.Size = New System.Drawing.Size(90, 16)
        Me.Radio筋かい変更有.Text = "筋かい変更有"
        Me.Radio筋かい変更有.Tag = 1
        '
        'Radio筋かい変更無
        '
        Me.Radio筋かい変更無.Location = New System.Drawing.Point(99, 16)
        Me.Radio筋かい変更無.Name = "Radio筋かい変更無"
        Me.Radio筋かい変更無.Size = New System.Drawing.Size(90, 16)
        Me.Radio筋かい変更無.Text = "筋かい変更無"
        Me.Radio筋かい変更無.Tag = 0
        '
        'Group帖数
        '
        Me.Group帖数.Controls.Add(Me.Radio帖数125)
        Me.Group帖数.Controls.Add(Me.Radio帖数10h)
        Me.Group帖数.Controls.Add(Me.Radio帖数10v)
        Me.Group帖数.Controls.Add(Me.Radio帖数8)
        Me.Group帖数.Controls.Add(Me.Radio帖数6h)
        Me.Group帖数.Controls.Add(Me.Radio帖数6v)
        Me.Group帖数.Controls.Add(Me.Radio帖数45)
        Me.Group帖数.Controls.Add(Me.Radio帖数3h)
        Me.Group帖数.Controls.Add(Me.Radio帖数3v)
        Me.Group帖数.Controls.Add(Me.Radio帖数2)
        Me.Group帖数.Controls.Add(Me.Radio帖数1h)
        Me.Group帖数.Controls.Add(Me.Radio帖数1v)
        Me.Group帖数.Controls.Add(Me.Radio帖数05)
        Me.Group帖数.Controls.Add(Me.Radio帖数直)
        Me.Group帖数.Location = New System.Drawing.Point(204, 1712)
        Me.Group帖数.Name = "Group帖数"
        Me.Group帖数.Size = New System.Drawing.Size(108, 133)
        Me.Group帖数.Text = "帖数"
        Me.Group帖数.Visible = False
        '
        'Radio帖数125
        '
        Me.Radio帖数125.Location = New System.Drawing.Point(6, 16)
        Me.Radio帖数125.Name = "Radio帖数125"
        Me.Radio帖数125.Size = New System.Drawing.Size(36, 16)
        Me.Radio帖数125.Text = "125"
        Me.Radio帖数125.Tag = 13
        '
        'Radio帖数10h
        '
        Me.Radio帖数10h.Location = New System.Drawing.Point(45, 16)
        Me.Radio帖数10h.Name = "Radio帖数10h"
        Me.Radio帖数10h.Size = New System.Drawing.Size(36, 16)
        Me.Radio帖数10h.Text = "10h"
        Me.Radio帖数10h.Tag = 12
        '
        'Radio帖数10v
        '
        Me.Radio帖数10v.Location = New System.Drawing.Point(6, 35)
        Me.Radio帖数10v.Name = "Radio帖数10v"
        Me.Radio帖数10v.Size = New System.Drawing.Size(36, 16)
        Me.Radio帖数10v.Text = "10v"
        Me.Radio帖数10v.Tag = 11
        '
        'Radio帖数8
        '
        Me.Radio帖数8.Location = New System.Drawing.Point(45, 35)
        Me.Radio帖数8.Name = "Radio帖数8"
        Me.Radio帖数8.Size = New System.Drawing.Size(24, 16)
        Me.Radio帖数8.Text = "8"
        Me.Radio帖数8.Tag = 10
        '
        'Radio帖数6h
        '
        Me.Radio帖数6h.Location = New System.Drawing.Point(72, 35)
        Me.Radio帖数6h.Name = "Radio帖数6h"
        Me.Radio帖数6h.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数6h.Text = "6h"
        Me.Radio帖数6h.Tag = 9
        '
        'Radio帖数6v
        '
        Me.Radio帖数6v.Location = New System.Drawing.Point(6, 54)
        Me.Radio帖数6v.Name = "Radio帖数6v"
        Me.Radio帖数6v.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数6v.Text = "6v"
        Me.Radio帖数6v.Tag = 8
        '
        'Radio帖数45
        '
        Me.Radio帖数45.Location = New System.Drawing.Point(39, 54)
        Me.Radio帖数45.Name = "Radio帖数45"
        Me.Radio帖数45.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数45.Text = "45"
        Me.Radio帖数45.Tag = 7
        '
        'Radio帖数3h
        '
        Me.Radio帖数3h.Location = New System.Drawing.Point(72, 54)
        Me.Radio帖数3h.Name = "Radio帖数3h"
        Me.Radio帖数3h.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数3h.Text = "3h"
        Me.Radio帖数3h.Tag = 6
        '
        'Radio帖数3v
        '
        Me.Radio帖数3v.Location = New System.Drawing.Point(6, 73)
        Me.Radio帖数3v.Name = "Radio帖数3v"
        Me.Radio帖数3v.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数3v.Text = "3v"
        Me.Radio帖数3v.Tag = 5
        '
        'Radio帖数2
        '
        Me.Radio帖数2.Location = New System.Drawing.Point(39, 73)
        Me.Radio帖数2.Name = "Radio帖数2"
        Me.Radio帖数2.Size = New System.Drawing.Size(24, 16)
        Me.Radio帖数2.Text = "2"
        Me.Radio帖数2.Tag = 4
        '
        'Radio帖数1h
        '
        Me.Radio帖数1h.Location = New System.Drawing.Point(66, 73)
        Me.Radio帖数1h.Name = "Radio帖数1h"
        Me.Radio帖数1h.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数1h.Text = "1h"
        Me.Radio帖数1h.Tag = 3
        '
        'Radio帖数1v
        '
        Me.Radio帖数1v.Location = New System.Drawing.Point(6, 92)
        Me.Radio帖数1v.Name = "Radio帖数1v"
        Me.Radio帖数1v.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数1v.Text = "1v"
        Me.Radio帖数1v.Tag = 2
        '
        'Radio帖数05
        '
        Me.Radio帖数05.Location = New System.Drawing.Point(39, 92)
        Me.Radio帖数05.Name = "Radio帖数05"
        Me.Radio帖数05.Size = New System.Drawing.Size(30, 16)
        Me.Radio帖数05.Text = "05"
        Me.Radio帖数05.Tag = 1
        '
        'Radio帖数直
        '
        Me.Radio帖数直.Location = New System.Drawing.Point(6, 111)
        Me.Radio帖数直.Name = "Radio帖数直"
        Me.Radio帖数直.Size = New System.Drawing.Size(54, 16)
        Me.Radio帖数直.Text = "帖数直"
        Me.Radio帖数直.Tag = 0
        '
        'Group通芯名
        '
        Me.Group通芯名.Controls.Add(Me.Label通り芯元)
        Me.Group通芯名.Controls.Add(Me.Label16)
        Me.Group通芯名.Controls.Add(Me.Label15)
        Me.Group通芯名.Controls.Add(Me.Label14)
        Me.Group通芯名.Controls.Add(Me.Text任意軸名)
        Me.Group通芯名.Location = New System.Drawing.Point(6, 1848)
        Me.Group通芯名.Name = "Group通芯名"
        Me.Group通芯名.Size = New System.Drawing.Size(166, 41)
        Me.Group通芯名.Text = "通芯名"
        '
        'Label通り芯元
        '
        Me.Label通り芯元.Location = New System.Drawing.Point(6, 16)
        Me.Label通り芯元.Name = "Label通り芯元"
        Me.Label通り芯元.Size = New System.Drawing.Size(50, 13)
        Me.Label通り芯元.Text = "通り芯元"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(59, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 13)
        Me.Label16.Text = "16"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(76, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 13)
        Me.Label15.Text = "15"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(93, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 13)
        Me.Label14.Text = "14"
        '
        'Text任意軸名
        '
        Me.Text任意軸名.Location = New System.Drawing.Point(110, 16)
        Me.Text任意軸名.Name = "Text任意軸名"
        Me.Text任意軸名.Size = New System.Drawing.Size(50, 19)
        '
        'Group回転
        '
        Me.Group回転.Controls.Add(Me.Label13)
        Me.Group回転.Controls.Add(Me.Label12)
        Me.Group回転.Controls.Add(Me.Text回転角度)
        Me.Group回転.Controls.Add(Me.Check回転)
        Me.Group回転.Location = New System.Drawing.Point(175, 1848)
        Me.Group回転.Name = "Group回転"
        Me.Group回転.Size = New System.Drawing.Size(141, 41)
        Me.Group回転.Text = "回転"
        Me.Group回転.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 13)
        Me.Label13.Text = "13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(23, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 13)
        Me.Label12.Text = "12"
        '
        'Text回転角度
        '
        Me.Text回転角度.Location = New System.Drawing.Point(40, 16)
        Me.Text回転角度.Name = "Text回転角度"
        Me.Text回転角度.Size = New System.Drawing.Size(50, 19)
        '
        'Check回転
        '
        Me.Check回転.Location = New System.Drawing.Point(93, 16)
        Me.Check回転.Name = "Check回転"
        Me.Check回転.Size = New System.Drawing.Size(42, 16)
        Me.Check回転.Text = "回転"
        '
        'Group床属性
        '
        Me.Group床属性.Controls.Add(Me.Radio面積重心考慮無)
        Me.Group床属性.Controls.Add(Me.Radio面積考慮有重心考慮無)
        Me.Group床属性.Controls.Add(Me.Radio面積重心考慮有)
        Me.Group床属性.Location = New System.Drawing.Point(6, 1892)
        Me.Group床属性.Name = "Group床属性"
        Me.Group床属性.Size = New System.Drawing.Size(150, 76)
        Me.Group床属性.Text = "床属性"
        '
        'Radio面積重心考慮無
        '
        Me.Radio面積重心考慮無.Location = New System.Drawing.Point(6, 16)
        Me.Radio面積重心考慮無.Name = "Radio面積重心考慮無"
        Me.Radio面積重心考慮無.Size = New System.Drawing.Size(102, 16)
        Me.Radio面積重心考慮無.Text = "面積重心考慮無"
        Me.Radio面積重心考慮無.Tag = 2
        '
        'Radio面積考慮有重心考慮無
        '
        Me.Radio面積考慮有重心考慮無.Location = New System.Drawing.Point(6, 35)
        Me.Radio面積考慮有重心考慮無.Name = "Radio面積考慮有重心考慮無"
        Me.Radio面積考慮有重心考慮無.Size = New System.Drawing.Size(138, 16)
        Me.Radio面積考慮有重心考慮無.Text = "面積考慮有重心考慮無"
        Me.Radio面積考慮有重心考慮無.Tag = 1
        '
        'Radio面積重心考慮有
        '
        Me.Radio面積重心考慮有.Location = New System.Drawing.Point(6, 54)
        Me.Radio面積重心考慮有.Name = "Radio面積重心考慮有"
        Me.Radio面積重心考慮有.Size = New System.Drawing.Size(102, 16)
        Me.Radio面積重心考慮有.Text = "面積重心考慮有"
        Me.Radio面積重心考慮有.Tag = 0
        '
        'Group性能壁倍率
        '
        Me.Group性能壁倍率.Controls.Add(Me.Label性能壁倍率)
        Me.Group性能壁倍率.Location = New System.Drawing.Point(159, 1892)
        Me.Group性能壁倍率.Name = "Group性能壁倍率"
        Me.Group性能壁倍率.Size = New System.Drawing.Size(74, 35)
        Me.Group性能壁倍率.Text = "性能壁倍率"
        '
        'Label性能壁倍率
        '
        Me.Label性能壁倍率.Location = New System.Drawing.Point(6, 16)
        Me.Label性能壁倍率.Name = "Label性能壁倍率"
        Me.Label性能壁倍率.Size = New System.Drawing.Size(62, 13)
        Me.Label性能壁倍率.Text = "性能壁倍率"
        '
        'Group水平構面
        '
        Me.Group水平構面.Controls.Add(Me.Radio面材0)
        Me.Group水平構面.Controls.Add(Me.Radio面材16)
        Me.Group水平構面.Controls.Add(Me.Radio面材15)
        Me.Group水平構面.Controls.Add(Me.Radio面材14)
        Me.Group水平構面.Controls.Add(Me.Radio面材13)
        Me.Group水平構面.Controls.Add(Me.Radio面材12)
        Me.Group水平構面.Controls.Add(Me.Radio面材11)
        Me.Group水平構面.Controls.Add(Me.Radio面材10)
        Me.Group水平構面.Controls.Add(Me.Radio面材9)
        Me.Group水平構面.Controls.Add(Me.Label31)
        Me.Group水平構面.Controls.Add(Me.Label30)
        Me.Group水平構面.Controls.Add(Me.Radio面材7)
        Me.Group水平構面.Controls.Add(Me.Radio面材6)
        Me.Group水平構面.Controls.Add(Me.Radio面材5)
        Me.Group水平構面.Controls.Add(Me.Radio面材4)
        Me.Group水平構面.Controls.Add(Me.Radio面材3)
        Me.Group水平構面.Controls.Add(Me.Radio面材2)
        Me.Group水平構面.Controls.Add(Me.Radio面材8)
        Me.Group水平構面.Controls.Add(Me.Radio面材1)
        Me.Group水平構面.Controls.Add(Me.Radio面材33)
        Me.Group水平構面.Controls.Add(Me.Radio面材32)
        Me.Group水平構面.Controls.Add(Me.Radio面材31)
        Me.Group水平構面.Controls.Add(Me.Radio面材18)
        Me.Group水平構面.Controls.Add(Me.Radio面材17)
        Me.Group水平構面.Controls.Add(Me.Label21)
        Me.Group水平構面.Controls.Add(Me.Radio面材35)
        Me.Group水平構面.Controls.Add(Me.Radio面材34)
        Me.Group水平構面.Location = New System.Drawing.Point(6, 1971)
        Me.Group水平構面.Name = "Group水平構面"
        Me.Group水平構面.Size = New System.Drawing.Size(151, 133)
        Me.Group水平構面.Text = "水平構面"
        Me.Group水平構面.Visible = False
        '
        'Radio面材0
        '
        Me.Radio面材0.Location = New System.Drawing.Point(6, 16)
        Me.Radio面材0.Name = "Radio面材0"
        Me.Radio面材0.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材0.Text = "0"
        Me.Radio面材0.Tag = 18
        '
        'Radio面材16
        '
        Me.Radio面材16.Location = New System.Drawing.Point(33, 16)
        Me.Radio面材16.Name = "Radio面材16"
        Me.Radio面材16.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材16.Text = "16"
        Me.Radio面材16.Tag = 15
        '
        'Radio面材15
        '
        Me.Radio面材15.Location = New System.Drawing.Point(66, 16)
        Me.Radio面材15.Name = "Radio面材15"
        Me.Radio面材15.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材15.Text = "15"
        Me.Radio面材15.Tag = 14
        '
        'Radio面材14
        '
        Me.Radio面材14.Location = New System.Drawing.Point(99, 16)
        Me.Radio面材14.Name = "Radio面材14"
        Me.Radio面材14.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材14.Text = "14"
        Me.Radio面材14.Tag = 13
        '
        'Radio面材13
        '
        Me.Radio面材13.Location = New System.Drawing.Point(6, 35)
        Me.Radio面材13.Name = "Radio面材13"
        Me.Radio面材13.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材13.Text = "13"
        Me.Radio面材13.Tag = 12
        '
        'Radio面材12
        '
        Me.Radio面材12.Location = New System.Drawing.Point(39, 35)
        Me.Radio面材12.Name = "Radio面材12"
        Me.Radio面材12.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材12.Text = "12"
        Me.Radio面材12.Tag = 11
        '
        'Radio面材11
        '
        Me.Radio面材11.Location = New System.Drawing.Point(72, 35)
        Me.Radio面材11.Name = "Radio面材11"
        Me.Radio面材11.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材11.Text = "11"
        Me.Radio面材11.Tag = 10
        '
        'Radio面材10
        '
        Me.Radio面材10.Location = New System.Drawing.Point(105, 35)
        Me.Radio面材10.Name = "Radio面材10"
        Me.Radio面材10.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材10.Text = "10"
        Me.Radio面材10.Tag = 9
        '
        'Radio面材9
        '
        Me.Radio面材9.Location = New System.Drawing.Point(6, 54)
        Me.Radio面材9.Name = "Radio面材9"
        Me.Radio面材9.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材9.Text = "9"
        Me.Radio面材9.Tag = 8
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(33, 54)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(14, 13)
        Me.Label31.Text = "31"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(50, 54)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(14, 13)
        Me.Label30.Text = "30"
        '
        'Radio面材7
        '
        Me.Radio面材7.Location = New System.Drawing.Point(67, 54)
        Me.Radio面材7.Name = "Radio面材7"
        Me.Radio面材7.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材7.Text = "7"
        Me.Radio面材7.Tag = 6
        '
        'Radio面材6
        '
        Me.Radio面材6.Location = New System.Drawing.Point(94, 54)
        Me.Radio面材6.Name = "Radio面材6"
        Me.Radio面材6.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材6.Text = "6"
        Me.Radio面材6.Tag = 5
        '
        'Radio面材5
        '
        Me.Radio面材5.Location = New System.Drawing.Point(121, 54)
        Me.Radio面材5.Name = "Radio面材5"
        Me.Radio面材5.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材5.Text = "5"
        Me.Radio面材5.Tag = 4
        '
        'Radio面材4
        '
        Me.Radio面材4.Location = New System.Drawing.Point(6, 73)
        Me.Radio面材4.Name = "Radio面材4"
        Me.Radio面材4.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材4.Text = "4"
        Me.Radio面材4.Tag = 3
        '
        'Radio面材3
        '
        Me.Radio面材3.Location = New System.Drawing.Point(33, 73)
        Me.Radio面材3.Name = "Radio面材3"
        Me.Radio面材3.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材3.Text = "3"
        Me.Radio面材3.Tag = 2
        '
        'Radio面材2
        '
        Me.Radio面材2.Location = New System.Drawing.Point(60, 73)
        Me.Radio面材2.Name = "Radio面材2"
        Me.Radio面材2.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材2.Text = "2"
        Me.Radio面材2.Tag = 1
        '
        'Radio面材8
        '
        Me.Radio面材8.Location = New System.Drawing.Point(87, 73)
        Me.Radio面材8.Name = "Radio面材8"
        Me.Radio面材8.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材8.Text = "8"
        Me.Radio面材8.Tag = 7
        '
        'Radio面材1
        '
        Me.Radio面材1.Location = New System.Drawing.Point(114, 73)
        Me.Radio面材1.Name = "Radio面材1"
        Me.Radio面材1.Size = New System.Drawing.Size(24, 16)
        Me.Radio面材1.Text = "1"
        Me.Radio面材1.Tag = 0
        '
        'Radio面材33
        '
        Me.Radio面材33.Location = New System.Drawing.Point(6, 92)
        Me.Radio面材33.Name = "Radio面材33"
        Me.Radio面材33.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材33.Text = "33"
        Me.Radio面材33.Tag = 21
        '
        'Radio面材32
        '
        Me.Radio面材32.Location = New System.Drawing.Point(39, 92)
        Me.Radio面材32.Name = "Radio面材32"
        Me.Radio面材32.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材32.Text = "32"
        Me.Radio面材32.Tag = 20
        '
        'Radio面材31
        '
        Me.Radio面材31.Location = New System.Drawing.Point(72, 92)
        Me.Radio面材31.Name = "Radio面材31"
        Me.Radio面材31.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材31.Text = "31"
        Me.Radio面材31.Tag = 19
        '
        'Radio面材18
        '
        Me.Radio面材18.Location = New System.Drawing.Point(105, 92)
        Me.Radio面材18.Name = "Radio面材18"
        Me.Radio面材18.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材18.Text = "18"
        Me.Radio面材18.Tag = 17
        '
        'Radio面材17
        '
        Me.Radio面材17.Location = New System.Drawing.Point(6, 111)
        Me.Radio面材17.Name = "Radio面材17"
        Me.Radio面材17.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材17.Text = "17"
        Me.Radio面材17.Tag = 16
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(39, 111)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 13)
        Me.Label21.Text = "21"
        '
        'Radio面材35
        '
        Me.Radio面材35.Location = New System.Drawing.Point(56, 111)
        Me.Radio面材35.Name = "Radio面材35"
        Me.Radio面材35.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材35.Text = "35"
        Me.Radio面材35.Tag = 23
        '
        'Radio面材34
        '
        Me.Radio面材34.Location = New System.Drawing.Point(89, 111)
        Me.Radio面材34.Name = "Radio面材34"
        Me.Radio面材34.Size = New System.Drawing.Size(30, 16)
        Me.Radio面材34.Text = "34"
        Me.Radio面材34.Tag = 22
        '
        'Group火打梁
        '
        Me.Group火打梁.Controls.Add(Me.Label1)
        Me.Group火打梁.Controls.Add(Me.Label火打面積)
        Me.Group火打梁.Controls.Add(Me.Radio火打無)
        Me.Group火打梁.Controls.Add(Me.Radio火打25)
        Me.Group火打梁.Controls.Add(Me.Radio火打22)
        Me.Group火打梁.Controls.Add(Me.Radio火打21)
        Me.Group火打梁.Controls.Add(Me.Radio火打20)
        Me.Group火打梁.Controls.Add(Me.Radio火打19)
        Me.Group火打梁.Controls.Add(Me.Radio火打24)
        Me.Group火打梁.Controls.Add(Me.Radio火打23)
        Me.Group火打梁.Controls.Add(Me.Radio火打27)
        Me.Group火打梁.Controls.Add(Me.Radio火打26)
        Me.Group火打梁.Controls.Add(Me.Label24)
        Me.Group火打梁.Controls.Add(Me.Label23)
        Me.Group火打梁.Controls.Add(Me.Label火打面積2)
        Me.Group火打梁.Controls.Add(Me.Label20)
        Me.Group火打梁.Controls.Add(Me.Label火打面積1)
        Me.Group火打梁.Location = New System.Drawing.Point(160, 1971)
        Me.Group火打梁.Name = "Group火打梁"
        Me.Group火打梁.Size = New System.Drawing.Size(85, 181)
        Me.Group火打梁.Text = "火打梁"
        Me.Group火打梁.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 13)
        Me.Label1.Text = "1"
        '
        'Label火打面積
        '
        Me.Label火打面積.Location = New System.Drawing.Point(21, 16)
        Me.Label火打面積.Name = "Label火打面積"
        Me.Label火打面積.Size = New System.Drawing.Size(50, 13)
        Me.Label火打面積.Text = "火打面積"
        '
        'Radio火打無
        '
        Me.Radio火打無.Location = New System.Drawing.Point(6, 32)
        Me.Radio火打無.Name = "Radio火打無"
        Me.Radio火打無.Size = New System.Drawing.Size(54, 16)
        Me.Radio火打無.Text = "火打無"
        Me.Radio火打無.Tag = 9
        '
        'Radio火打25
        '
        Me.Radio火打25.Location = New System.Drawing.Point(6, 51)
        Me.Radio火打25.Name = "Radio火打25"
        Me.Radio火打25.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打25.Text = "25"
        Me.Radio火打25.Tag = 6
        '
        'Radio火打22
        '
        Me.Radio火打22.Location = New System.Drawing.Point(39, 51)
        Me.Radio火打22.Name = "Radio火打22"
        Me.Radio火打22.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打22.Text = "22"
        Me.Radio火打22.Tag = 3
        '
        'Radio火打21
        '
        Me.Radio火打21.Location = New System.Drawing.Point(6, 70)
        Me.Radio火打21.Name = "Radio火打21"
        Me.Radio火打21.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打21.Text = "21"
        Me.Radio火打21.Tag = 2
        '
        'Radio火打20
        '
        Me.Radio火打20.Location = New System.Drawing.Point(39, 70)
        Me.Radio火打20.Name = "Radio火打20"
        Me.Radio火打20.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打20.Text = "20"
        Me.Radio火打20.Tag = 1
        '
        'Radio火打19
        '
        Me.Radio火打19.Location = New System.Drawing.Point(6, 89)
        Me.Radio火打19.Name = "Radio火打19"
        Me.Radio火打19.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打19.Text = "19"
        Me.Radio火打19.Tag = 0
        '
        'Radio火打24
        '
        Me.Radio火打24.Location = New System.Drawing.Point(39, 89)
        Me.Radio火打24.Name = "Radio火打24"
        Me.Radio火打24.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打24.Text = "24"
        Me.Radio火打24.Tag = 5
        '
        'Radio火打23
        '
        Me.Radio火打23.Location = New System.Drawing.Point(6, 108)
        Me.Radio火打23.Name = "Radio火打23"
        Me.Radio火打23.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打23.Text = "23"
        Me.Radio火打23.Tag = 4
        '
        'Radio火打27
        '
        Me.Radio火打27.Location = New System.Drawing.Point(39, 108)
        Me.Radio火打27.Name = "Radio火打27"
        Me.Radio火打27.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打27.Text = "27"
        Me.Radio火打27.Tag = 8
        '
        'Radio火打26
        '
        Me.Radio火打26.Location = New System.Drawing.Point(6, 127)
        Me.Radio火打26.Name = "Radio火打26"
        Me.Radio火打26.Size = New System.Drawing.Size(30, 16)
        Me.Radio火打26.Text = "26"
        Me.Radio火打26.Tag = 7
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(39, 127)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 13)
        Me.Label24.Text = "24"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(56, 127)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 13)
        Me.Label23.Text = "23"
        '
        'Label火打面積2
        '
        Me.Label火打面積2.Location = New System.Drawing.Point(6, 146)
        Me.Label火打面積2.Name = "Label火打面積2"
        Me.Label火打面積2.Size = New System.Drawing.Size(56, 13)
        Me.Label火打面積2.Text = "火打面積2"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(65, 146)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(14, 13)
        Me.Label20.Text = "20"
        '
        'Label火打面積1
        '
        Me.Label火打面積1.Location = New System.Drawing.Point(6, 162)
        Me.Label火打面積1.Name = "Label火打面積1"
        Me.Label火打面積1.Size = New System.Drawing.Size(56, 13)
        Me.Label火打面積1.Text = "火打面積1"
        '
        'Group階高変更
        '
        Me.Group階高変更.Controls.Add(Me.Text階高変更)
        Me.Group階高変更.Controls.Add(Me.Check横架材上端上端)
        Me.Group階高変更.Controls.Add(Me.Button横架材上端上端)
        Me.Group階高変更.Controls.Add(Me.Buttonデフォルト横架上上複写)
        Me.Group階高変更.Location = New System.Drawing.Point(6, 2155)
        Me.Group階高変更.Name = "Group階高変更"
        Me.Group階高変更.Size = New System.Drawing.Size(218, 40)
        Me.Group階高変更.Text = "階高変更"
        '
        'Text階高変更
        '
        Me.Text階高変更.Location = New System.Drawing.Point(24, 14)
        Me.Text階高変更.Name = "Text階高変更"
        Me.Text階高変更.Size = New System.Drawing.Size(46, 19)
        '
        'Check横架材上端上端
        '
        Me.Check横架材上端上端.Location = New System.Drawing.Point(6, 17)
        Me.Check横架材上端上端.Name = "Check横架材上端上端"
        Me.Check横架材上端上端.Size = New System.Drawing.Size(16, 16)
        Me.Check横架材上端上端.Text = "横架材上端上端"
        Me.Check横架材上端上端.Visible = False
        '
        'Button横架材上端上端
        '
        Me.Button横架材上端上端.Location = New System.Drawing.Point(73, 12)
        Me.Button横架材上端上端.Name = "Button横架材上端上端"
        Me.Button横架材上端上端.Size = New System.Drawing.Size(70, 23)
        Me.Button横架材上端上端.Text = "横架材上端上端"
        '
        'Buttonデフォルト横架上上複写
        '
        Me.Buttonデフォルト横架上上複写.Location = New System.Drawing.Point(146, 12)
        Me.Buttonデフォルト横架上上複写.Name = "Buttonデフォルト横架上上複写"
        Me.Buttonデフォルト横架上上複写.Size = New System.Drawing.Size(66, 23)
        Me.Buttonデフォルト横架上上複写.Text = "デフォルト横架上上複写"
        '
        'Group劣化程度2
        '
        Me.Group劣化程度2.Controls.Add(Me.Check外劣変改修)
        Me.Group劣化程度2.Controls.Add(Me.Radio外劣変3)
        Me.Group劣化程度2.Controls.Add(Me.Radio外劣変2)
        Me.Group劣化程度2.Controls.Add(Me.Radio外劣変1)
        Me.Group劣化程度2.Controls.Add(Me.Text外面劣化)
        Me.Group劣化程度2.Location = New System.Drawing.Point(176, 2155)
        Me.Group劣化程度2.Name = "Group劣化程度2"
        Me.Group劣化程度2.Size = New System.Drawing.Size(84, 98)
        Me.Group劣化程度2.Text = "劣化程度2"
        '
        'Check外劣変改修
        '
        Me.Check外劣変改修.Location = New System.Drawing.Point(6, 16)
        Me.Check外劣変改修.Name = "Check外劣変改修"
        Me.Check外劣変改修.Size = New System.Drawing.Size(78, 16)
        Me.Check外劣変改修.Text = "外劣変改修"
        '
        'Radio外劣変3
        '
        Me.Radio外劣変3.Location = New System.Drawing.Point(6, 35)
        Me.Radio外劣変3.Name = "Radio外劣変3"
        Me.Radio外劣変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio外劣変3.Text = "3"
        Me.Radio外劣変3.Tag = 2
        '
        'Radio外劣変2
        '
        Me.Radio外劣変2.Location = New System.Drawing.Point(33, 35)
        Me.Radio外劣変2.Name = "Radio外劣変2"
        Me.Radio外劣変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio外劣変2.Text = "2"
        Me.Radio外劣変2.Tag = 1
        '
        'Radio外劣変1
        '
        Me.Radio外劣変1.Location = New System.Drawing.Point(6, 54)
        Me.Radio外劣変1.Name = "Radio外劣変1"
        Me.Radio外劣変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio外劣変1.Text = "1"
        Me.Radio外劣変1.Tag = 0
        '
        'Text外面劣化
        '
        Me.Text外面劣化.Location = New System.Drawing.Point(6, 73)
        Me.Text外面劣化.Name = "Text外面劣化"
        Me.Text外面劣化.Size = New System.Drawing.Size(50, 19)
        '
        'Group劣化程度3
        '
        Me.Group劣化程度3.Controls.Add(Me.Check中劣変改修)
        Me.Group劣化程度3.Controls.Add(Me.Radio中劣変3)
        Me.Group劣化程度3.Controls.Add(Me.Radio中劣変2)
        Me.Group劣化程度3.Controls.Add(Me.Radio中劣変1)
        Me.Group劣化程度3.Controls.Add(Me.Text中面劣化)
        Me.Group劣化程度3.Location = New System.Drawing.Point(6, 2256)
        Me.Group劣化程度3.Name = "Group劣化程度3"
        Me.Group劣化程度3.Size = New System.Drawing.Size(84, 98)
        Me.Group劣化程度3.Text = "劣化程度3"
        '
        'Check中劣変改修
        '
        Me.Check中劣変改修.Location = New System.Drawing.Point(6, 16)
        Me.Check中劣変改修.Name = "Check中劣変改修"
        Me.Check中劣変改修.Size = New System.Drawing.Size(78, 16)
        Me.Check中劣変改修.Text = "中劣変改修"
        '
        'Radio中劣変3
        '
        Me.Radio中劣変3.Location = New System.Drawing.Point(6, 35)
        Me.Radio中劣変3.Name = "Radio中劣変3"
        Me.Radio中劣変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio中劣変3.Text = "3"
        Me.Radio中劣変3.Tag = 2
        '
        'Radio中劣変2
        '
        Me.Radio中劣変2.Location = New System.Drawing.Point(33, 35)
        Me.Radio中劣変2.Name = "Radio中劣変2"
        Me.Radio中劣変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio中劣変2.Text = "2"
        Me.Radio中劣変2.Tag = 1
        '
        'Radio中劣変1
        '
        Me.Radio中劣変1.Location = New System.Drawing.Point(6, 54)
        Me.Radio中劣変1.Name = "Radio中劣変1"
        Me.Radio中劣変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio中劣変1.Text = "1"
        Me.Radio中劣変1.Tag = 0
        '
        'Text中面劣化
        '
        Me.Text中面劣化.Location = New System.Drawing.Point(6, 73)
        Me.Text中面劣化.Name = "Text中面劣化"
        Me.Text中面劣化.Size = New System.Drawing.Size(50, 19)
        '
        'Group劣化程度4
        '
        Me.Group劣化程度4.Controls.Add(Me.Check内劣変改修)
        Me.Group劣化程度4.Controls.Add(Me.Radio内劣変3)
        Me.Group劣化程度4.Controls.Add(Me.Radio内劣変2)
        Me.Group劣化程度4.Controls.Add(Me.Radio内劣変1)
        Me.Group劣化程度4.Controls.Add(Me.Text内面劣化)
        Me.Group劣化程度4.Location = New System.Drawing.Point(99, 2256)
        Me.Group劣化程度4.Name = "Group劣化程度4"
        Me.Group劣化程度4.Size = New System.Drawing.Size(84, 98)
        Me.Group劣化程度4.Text = "劣化程度4"
        '
        'Check内劣変改修
        '
        Me.Check内劣変改修.Location = New System.Drawing.Point(6, 16)
        Me.Check内劣変改修.Name = "Check内劣変改修"
        Me.Check内劣変改修.Size = New System.Drawing.Size(78, 16)
        Me.Check内劣変改修.Text = "内劣変改修"
        '
        'Radio内劣変3
        '
        Me.Radio内劣変3.Location = New System.Drawing.Point(6, 35)
        Me.Radio内劣変3.Name = "Radio内劣変3"
        Me.Radio内劣変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio内劣変3.Text = "3"
        Me.Radio内劣変3.Tag = 2
        '
        'Radio内劣変2
        '
        Me.Radio内劣変2.Location = New System.Drawing.Point(33, 35)
        Me.Radio内劣変2.Name = "Radio内劣変2"
        Me.Radio内劣変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio内劣変2.Text = "2"
        Me.Radio内劣変2.Tag = 1
        '
        'Radio内劣変1
        '
        Me.Radio内劣変1.Location = New System.Drawing.Point(6, 54)
        Me.Radio内劣変1.Name = "Radio内劣変1"
        Me.Radio内劣変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio内劣変1.Text = "1"
        Me.Radio内劣変1.Tag = 0
        '
        'Text内面劣化
        '
        Me.Text内面劣化.Location = New System.Drawing.Point(6, 73)
        Me.Text内面劣化.Name = "Text内面劣化"
        Me.Text内面劣化.Size = New System.Drawing.Size(50, 19)
        '
        'Group劣化程度1
        '
        Me.Group劣化程度1.Controls.Add(Me.Check軸劣変改修)
        Me.Group劣化程度1.Controls.Add(Me.Radio軸劣変3)
        Me.Group劣化程度1.Controls.Add(Me.Radio軸劣変2)
        Me.Group劣化程度1.Controls.Add(Me.Radio軸劣変1)
        Me.Group劣化程度1.Location = New System.Drawing.Point(192, 2256)
        Me.Group劣化程度1.Name = "Group劣化程度1"
        Me.Group劣化程度1.Size = New System.Drawing.Size(84, 76)
        Me.Group劣化程度1.Text = "劣化程度1"
        '
        'Check軸劣変改修
        '
        Me.Check軸劣変改修.Location = New System.Drawing.Point(6, 16)
        Me.Check軸劣変改修.Name = "Check軸劣変改修"
        Me.Check軸劣変改修.Size = New System.Drawing.Size(78, 16)
        Me.Check軸劣変改修.Text = "軸劣変改修"
        '
        'Radio軸劣変3
        '
        Me.Radio軸劣変3.Location = New System.Drawing.Point(6, 35)
        Me.Radio軸劣変3.Name = "Radio軸劣変3"
        Me.Radio軸劣変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio軸劣変3.Text = "3"
        Me.Radio軸劣変3.Tag = 2
        '
        'Radio軸劣変2
        '
        Me.Radio軸劣変2.Location = New System.Drawing.Point(33, 35)
        Me.Radio軸劣変2.Name = "Radio軸劣変2"
        Me.Radio軸劣変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio軸劣変2.Text = "2"
        Me.Radio軸劣変2.Tag = 1
        '
        'Radio軸劣変1
        '
        Me.Radio軸劣変1.Location = New System.Drawing.Point(6, 54)
        Me.Radio軸劣変1.Name = "Radio軸劣変1"
        Me.Radio軸劣変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio軸劣変1.Text = "1"
        Me.Radio軸劣変1.Tag = 0
        '
        'Group劣化程度
        '
        Me.Group劣化程度.Controls.Add(Me.Check劣化程度)
        Me.Group劣化程度.Controls.Add(Me.Check劣変改修)
        Me.Group劣化程度.Controls.Add(Me.Radio劣変3)
        Me.Group劣化程度.Controls.Add(Me.Radio劣変2)
        Me.Group劣化程度.Controls.Add(Me.Radio劣変1)
        Me.Group劣化程度.Location = New System.Drawing.Point(6, 2357)
        Me.Group劣化程度.Name = "Group劣化程度"
        Me.Group劣化程度.Size = New System.Drawing.Size(201, 57)
        Me.Group劣化程度.Text = "劣化程度"
        Me.Group劣化程度.Visible = False
        '
        'Check劣化程度
        '
        Me.Check劣化程度.Location = New System.Drawing.Point(6, 16)
        Me.Check劣化程度.Name = "Check劣化程度"
        Me.Check劣化程度.Size = New System.Drawing.Size(66, 16)
        Me.Check劣化程度.Text = "劣化程度"
        '
        'Check劣変改修
        '
        Me.Check劣変改修.Location = New System.Drawing.Point(75, 16)
        Me.Check劣変改修.Name = "Check劣変改修"
        Me.Check劣変改修.Size = New System.Drawing.Size(66, 16)
        Me.Check劣変改修.Text = "劣変改修"
        '
        'Radio劣変3
        '
        Me.Radio劣変3.Location = New System.Drawing.Point(144, 16)
        Me.Radio劣変3.Name = "Radio劣変3"
        Me.Radio劣変3.Size = New System.Drawing.Size(24, 16)
        Me.Radio劣変3.Text = "3"
        Me.Radio劣変3.Tag = 2
        '
        'Radio劣変2
        '
        Me.Radio劣変2.Location = New System.Drawing.Point(171, 16)
        Me.Radio劣変2.Name = "Radio劣変2"
        Me.Radio劣変2.Size = New System.Drawing.Size(24, 16)
        Me.Radio劣変2.Text = "2"
        Me.Radio劣変2.Tag = 1
        '
        'Radio劣変1
        '
        Me.Radio劣変1.Location = New System.Drawing.Point(6, 35)
        Me.Radio劣変1.Name = "Radio劣変1"
        Me.Radio劣変1.Size = New System.Drawing.Size(24, 16)
        Me.Radio劣変1.Text = "1"
        Me.Radio劣変1.Tag = 0
        '
        'Button建告1460呼出
        '
        Me.Button建告1460呼出.Location = New System.Drawing.Point(68, 70)
        Me.Button建告1460呼出.Name = "Button建告1460呼出"
        Me.Button建告1460呼出.Size = New System.Drawing.Size(60, 21)
        Me.Button建告1460呼出.Text = "建告1460呼出"
        '
        'AttributeEditForm
        '
        Me.ClientSize = New System.Drawing.Size(360, 437)
        Me.Controls.Add(Me.Button設定)
        Me.Controls.Add(Me.Button終了)
        Me.Controls.Add(Me.Group壁番号)
        Me.Controls.Add(Me.Group開口低減)
        Me.Controls.Add(Me.Group接合部仕様)
        Me.Controls.Add(Me.Group基礎仕様)
        Me.Controls.Add(Me.Group独立柱)
        Me.Controls.Add(Me.Group制震金具)
        Me.Controls.Add(Me.Group垂腰壁)
        Me.Controls.Add(Me.Group壁内法高)
        Me.Controls.Add(Me.Group外面材要素高)
        Me.Controls.Add(Me.Group内面材要素高)
        Me.Controls.Add(Me.Button計算)
        Me.Controls.Add(Me.ListBox7)
        Me.Controls.Add(Me.radioCount10v)
        Me.Controls.Add(Me.Group基準点)
        Me.Controls.Add(Me.Group大きさ)
        Me.Controls.Add(Me.Group基準座標)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Group部屋種類)
        Me.Controls.Add(Me.Group物置高)
        Me.Controls.Add(Me.Group部屋名)
        Me.Controls.Add(Me.Group筋かい方向)
        Me.Controls.Add(Me.Group帖数)
        Me.Controls.Add(Me.Group通芯名)
        Me.Controls.Add(Me.Group回転)
        Me.Controls.Add(Me.Group床属性)
        Me.Controls.Add(Me.Group性能壁倍率)
        Me.Controls.Add(Me.Group水平構面)
        Me.Controls.Add(Me.Group火打梁)
        Me.Controls.Add(Me.Group階高変更)
        Me.Controls.Add(Me.Group劣化程度2)
        Me.Controls.Add(Me.Group劣化程度3)
        Me.Controls.Add(Me.Group劣化程度4)
        Me.Controls.Add(Me.Group劣化程度1)
        Me.Controls.Add(Me.Group劣化程度)
        Me.Name = "AttributeEditForm"
        Me.Text = "AttributeEditForm"
        Me.Group劣化程度.ResumeLayout(False)
        Me.Group劣化程度1.ResumeLayout(False)
        Me.Group劣化程度4.ResumeLayout(False)
        Me.Group劣化程度3.ResumeLayout(False)
        Me.Group劣化程度2.ResumeLayout(False)
        Me.Group階高変更.ResumeLayout(False)
        Me.Group火打梁.ResumeLayout(False)
        Me.Group水平構面.ResumeLayout(False)
        Me.Group性能壁倍率.ResumeLayout(False)
        Me.Group床属性.ResumeLayout(False)
        Me.Group回転.ResumeLayout(False)
        Me.Group通芯名.ResumeLayout(False)
        Me.Group帖数.ResumeLayout(False)
        Me.Group筋かい方向.ResumeLayout(False)
        Me.Group部屋名.ResumeLayout(False)
        Me.Group物置高.ResumeLayout(False)
        Me.Group部屋種類.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Group基準座標.ResumeLayout(False)
        Me.Group大きさ.ResumeLayout(False)
        Me.Group基準点.ResumeLayout(False)
        Me.Group内面材要素高.ResumeLayout(False)
        Me.Group外面材要素高.ResumeLayout(False)
        Me.Group壁内法高.ResumeLayout(False)
        Me.Group垂腰壁X.ResumeLayout(False)
        Me.DropWallXGroup.ResumeLayout(False)
        Me.DropWallXLGroup.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.Group垂腰壁Y.ResumeLayout(False)
        Me.DropWallYGroup.ResumeLayout(False)
        Me.DropWallYLGroup.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.Group垂腰壁.ResumeLayout(False)
        Me.Group制震金具.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.Group独立柱.ResumeLayout(False)
        Me.Group基礎仕様.ResumeLayout(False)
        Me.Group接合部仕様.ResumeLayout(False)
        Me.Group開口低減方法面材高.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Group開口低減.ResumeLayout(False)
        Me.Group壁番号.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
