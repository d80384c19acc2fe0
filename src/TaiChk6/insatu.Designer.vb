Namespace TaiChk6
Partial Class insatu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(insatu))
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.Check面積壁長ライン図 = New System.Windows.Forms.CheckBox
        Me.Check平面壁高さ = New System.Windows.Forms.CheckBox
        Me.Check平面外内壁高 = New System.Windows.Forms.CheckBox
        Me.groupBox7 = New System.Windows.Forms.GroupBox
        Me.Radio全頁印刷無 = New System.Windows.Forms.RadioButton
        Me.Radio全頁印刷有 = New System.Windows.Forms.RadioButton
        Me.Check耐力要２階 = New System.Windows.Forms.CheckBox
        Me.Check耐力要３階 = New System.Windows.Forms.CheckBox
        Me.Check耐力要１階 = New System.Windows.Forms.CheckBox
        Me.Check注意事項 = New System.Windows.Forms.CheckBox
        Me.Check必要保有耐力 = New System.Windows.Forms.CheckBox
        Me.Check劣化度低減 = New System.Windows.Forms.CheckBox
        Me.Check耐力要素 = New System.Windows.Forms.CheckBox
        Me.Check床面積 = New System.Windows.Forms.CheckBox
        Me.Check水平構２階 = New System.Windows.Forms.CheckBox
        Me.Check水平構３階 = New System.Windows.Forms.CheckBox
        Me.Check水平構１階 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Check平面劣化 = New System.Windows.Forms.CheckBox
        Me.Check平面接合 = New System.Windows.Forms.CheckBox
        Me.Check平面基礎 = New System.Windows.Forms.CheckBox
        Me.Check平面改修 = New System.Windows.Forms.CheckBox
        Me.Check壁仕様一覧 = New System.Windows.Forms.CheckBox
        Me.Check建物概要 = New System.Windows.Forms.CheckBox
        Me.Check水平構面 = New System.Windows.Forms.CheckBox
        Me.Check平面図 = New System.Windows.Forms.CheckBox
        Me.Check壁仕様２ = New System.Windows.Forms.CheckBox
        Me.Check壁仕様１ = New System.Windows.Forms.CheckBox
        Me.groupBox4 = New System.Windows.Forms.GroupBox
        Me.Radio原点右下 = New System.Windows.Forms.RadioButton
        Me.Radio原点左下 = New System.Windows.Forms.RadioButton
        Me.Radio原点右上 = New System.Windows.Forms.RadioButton
        Me.Radio原点左上 = New System.Windows.Forms.RadioButton
        Me.Radio原点ＤＦ = New System.Windows.Forms.RadioButton
        Me.Check平面２階 = New System.Windows.Forms.CheckBox
        Me.Check平面３階 = New System.Windows.Forms.CheckBox
        Me.Check平面１階 = New System.Windows.Forms.CheckBox
        Me.Check建物概要調査Ｂ = New System.Windows.Forms.CheckBox
        Me.Check建物概要調査Ａ = New System.Windows.Forms.CheckBox
        Me.Check伝統老朽度 = New System.Windows.Forms.CheckBox
        Me.Check聞取調査 = New System.Windows.Forms.CheckBox
        Me.Check建物概要調査 = New System.Windows.Forms.CheckBox
        Me.Check総合評価 = New System.Windows.Forms.CheckBox
        Me.Check表紙 = New System.Windows.Forms.CheckBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.Check接合 = New System.Windows.Forms.CheckBox
        Me.Check全頁選択 = New System.Windows.Forms.CheckBox
        Me.Check平面図金物 = New System.Windows.Forms.CheckBox
        Me.groupBox5 = New System.Windows.Forms.GroupBox
        Me.Check室名表示 = New System.Windows.Forms.CheckBox
        Me.CheckＮ値表示 = New System.Windows.Forms.CheckBox
        Me.Check壁倍率表示 = New System.Windows.Forms.CheckBox
        Me.Check金物数量 = New System.Windows.Forms.CheckBox
        Me.Check金物一覧表 = New System.Windows.Forms.CheckBox
        Me.Text軸組斜め軸 = New System.Windows.Forms.TextBox
        Me.Text軸組Ｙ方向Ｘ名 = New System.Windows.Forms.TextBox
        Me.Text軸組Ｘ方向Ｙ名 = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.Check補足説明 = New System.Windows.Forms.CheckBox
        Me.CheckＮ値一覧 = New System.Windows.Forms.CheckBox
        Me.Check軸組斜め方向 = New System.Windows.Forms.CheckBox
        Me.Check軸組Ｙ方向 = New System.Windows.Forms.CheckBox
        Me.Check軸組Ｘ方向 = New System.Windows.Forms.CheckBox
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.Checkズレ修正 = New System.Windows.Forms.CheckBox
        Me.Combo給紙 = New System.Windows.Forms.ComboBox
        Me.Text印刷開始番号 = New System.Windows.Forms.TextBox
        Me.label11 = New System.Windows.Forms.Label
        Me.Text印刷部数 = New System.Windows.Forms.TextBox
        Me.label10 = New System.Windows.Forms.Label
        Me.label9 = New System.Windows.Forms.Label
        Me.Label印刷方法 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.Checkページ印刷 = New System.Windows.Forms.CheckBox
        Me.Check頁印刷中央下 = New System.Windows.Forms.CheckBox
        Me.Check平面図Ａ３ = New System.Windows.Forms.CheckBox
        Me.Check縮小印刷 = New System.Windows.Forms.CheckBox
        Me.Check目次印刷 = New System.Windows.Forms.CheckBox
        Me.Checkグリッド印刷 = New System.Windows.Forms.CheckBox
        Me.Checkカラー印刷 = New System.Windows.Forms.CheckBox
        Me.Check日付印刷 = New System.Windows.Forms.CheckBox
        Me.Check給紙方法 = New System.Windows.Forms.CheckBox
        Me.Comboプリンター = New System.Windows.Forms.ComboBox
        Me.Buttonキャンセル = New System.Windows.Forms.Button
        Me.printDocument1 = New System.Drawing.Printing.PrintDocument
        Me.listBox1 = New System.Windows.Forms.ListBox
        Me.listBox2 = New System.Windows.Forms.ListBox
        Me.listBox3 = New System.Windows.Forms.ListBox
        Me.プリンター列挙List = New System.Windows.Forms.ListBox
        Me.給紙SUBList = New System.Windows.Forms.ListBox
        Me.用紙選択List = New System.Windows.Forms.ListBox
        Me.printPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.Buttonプレビュー = New System.Windows.Forms.Button
        Me.printDocument2 = New System.Drawing.Printing.PrintDocument
        Me.printDocument3 = New System.Drawing.Printing.PrintDocument
        Me.Buttonプレビュー床 = New System.Windows.Forms.Button
        Me.ButtonプレビューＡ３ = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.ListBox4 = New System.Windows.Forms.ListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Check直下率 = New System.Windows.Forms.CheckBox
        Me.groupBox1.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.groupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox1.Controls.Add(Me.Check面積壁長ライン図)
        Me.groupBox1.Controls.Add(Me.Check平面壁高さ)
        Me.groupBox1.Controls.Add(Me.Check平面外内壁高)
        Me.groupBox1.Controls.Add(Me.groupBox7)
        Me.groupBox1.Controls.Add(Me.Check耐力要２階)
        Me.groupBox1.Controls.Add(Me.Check耐力要３階)
        Me.groupBox1.Controls.Add(Me.Check耐力要１階)
        Me.groupBox1.Controls.Add(Me.Check注意事項)
        Me.groupBox1.Controls.Add(Me.Check必要保有耐力)
        Me.groupBox1.Controls.Add(Me.Check劣化度低減)
        Me.groupBox1.Controls.Add(Me.Check耐力要素)
        Me.groupBox1.Controls.Add(Me.Check床面積)
        Me.groupBox1.Controls.Add(Me.Check水平構２階)
        Me.groupBox1.Controls.Add(Me.Check水平構３階)
        Me.groupBox1.Controls.Add(Me.Check水平構１階)
        Me.groupBox1.Controls.Add(Me.Button1)
        Me.groupBox1.Controls.Add(Me.Check平面劣化)
        Me.groupBox1.Controls.Add(Me.Check平面接合)
        Me.groupBox1.Controls.Add(Me.Check平面基礎)
        Me.groupBox1.Controls.Add(Me.Check平面改修)
        Me.groupBox1.Controls.Add(Me.Check壁仕様一覧)
        Me.groupBox1.Controls.Add(Me.Check建物概要)
        Me.groupBox1.Controls.Add(Me.Check水平構面)
        Me.groupBox1.Controls.Add(Me.Check平面図)
        Me.groupBox1.Controls.Add(Me.Check壁仕様２)
        Me.groupBox1.Controls.Add(Me.Check壁仕様１)
        Me.groupBox1.Controls.Add(Me.groupBox4)
        Me.groupBox1.Controls.Add(Me.Check平面２階)
        Me.groupBox1.Controls.Add(Me.Check平面３階)
        Me.groupBox1.Controls.Add(Me.Check平面１階)
        Me.groupBox1.Controls.Add(Me.Check建物概要調査Ｂ)
        Me.groupBox1.Controls.Add(Me.Check建物概要調査Ａ)
        Me.groupBox1.Controls.Add(Me.Check伝統老朽度)
        Me.groupBox1.Controls.Add(Me.Check聞取調査)
        Me.groupBox1.Controls.Add(Me.Check建物概要調査)
        Me.groupBox1.Controls.Add(Me.Check総合評価)
        Me.groupBox1.Controls.Add(Me.Check表紙)
        Me.groupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox1.ForeColor = System.Drawing.Color.Black
        Me.groupBox1.Location = New System.Drawing.Point(6, 4)
        Me.groupBox1.Name = "GroupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(345, 399)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "調査項目"
        '
        'Check面積壁長ライン図
        '
        Me.Check面積壁長ライン図.AutoSize = True
        Me.Check面積壁長ライン図.BackColor = System.Drawing.SystemColors.Control
        Me.Check面積壁長ライン図.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check面積壁長ライン図.Location = New System.Drawing.Point(187, 191)
        Me.Check面積壁長ライン図.Name = "Check面積壁長ライン図"
        Me.Check面積壁長ライン図.Size = New System.Drawing.Size(116, 16)
        Me.Check面積壁長ライン図.TabIndex = 43
        Me.Check面積壁長ライン図.Text = "面積,壁長さライン図"
        Me.Check面積壁長ライン図.UseVisualStyleBackColor = False
        '
        'Check平面壁高さ
        '
        Me.Check平面壁高さ.AutoSize = True
        Me.Check平面壁高さ.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面壁高さ.Location = New System.Drawing.Point(23, 191)
        Me.Check平面壁高さ.Name = "Check平面壁高さ"
        Me.Check平面壁高さ.Size = New System.Drawing.Size(60, 16)
        Me.Check平面壁高さ.TabIndex = 42
        Me.Check平面壁高さ.Text = "壁高さ図"
        Me.Check平面壁高さ.UseVisualStyleBackColor = False
        '
        'Check平面外内壁高
        '
        Me.Check平面外内壁高.AutoSize = True
        Me.Check平面外内壁高.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面外内壁高.Location = New System.Drawing.Point(109, 191)
        Me.Check平面外内壁高.Name = "Check平面外内壁高"
        Me.Check平面外内壁高.Size = New System.Drawing.Size(72, 16)
        Me.Check平面外内壁高.TabIndex = 41
        Me.Check平面外内壁高.Text = "外内壁高図"
        Me.Check平面外内壁高.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.groupBox7.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox7.Controls.Add(Me.Radio全頁印刷無)
        Me.groupBox7.Controls.Add(Me.Radio全頁印刷有)
        Me.groupBox7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox7.ForeColor = System.Drawing.Color.Black
        Me.groupBox7.Location = New System.Drawing.Point(187, 346)
        Me.groupBox7.Name = "GroupBox7"
        Me.groupBox7.Size = New System.Drawing.Size(145, 43)
        Me.groupBox7.TabIndex = 40
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "全頁印刷"
        '
        'Radio全頁印刷無
        '
        Me.Radio全頁印刷無.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio全頁印刷無.BackColor = System.Drawing.SystemColors.Control
        Me.Radio全頁印刷無.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio全頁印刷無.Location = New System.Drawing.Point(75, 15)
        Me.Radio全頁印刷無.Name = "Radio全頁印刷無"
        Me.Radio全頁印刷無.Size = New System.Drawing.Size(64, 22)
        Me.Radio全頁印刷無.TabIndex = 9
        Me.Radio全頁印刷無.TabStop = True
        Me.Radio全頁印刷無.Tag = "1"
        Me.Radio全頁印刷無.Text = "無"
        Me.Radio全頁印刷無.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Radio全頁印刷無, "当機能は、印刷対象事業所数が多く、印刷中に用紙が足りなくなる場合に有効です。")
        Me.Radio全頁印刷無.UseVisualStyleBackColor = False
        '
        'Radio全頁印刷有
        '
        Me.Radio全頁印刷有.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio全頁印刷有.BackColor = System.Drawing.SystemColors.Control
        Me.Radio全頁印刷有.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio全頁印刷有.Location = New System.Drawing.Point(6, 15)
        Me.Radio全頁印刷有.Name = "Radio全頁印刷有"
        Me.Radio全頁印刷有.Size = New System.Drawing.Size(64, 22)
        Me.Radio全頁印刷有.TabIndex = 8
        Me.Radio全頁印刷有.TabStop = True
        Me.Radio全頁印刷有.Tag = "0"
        Me.Radio全頁印刷有.Text = "有"
        Me.Radio全頁印刷有.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Radio全頁印刷有, "当機能は、印刷対象事業所数が多く、印刷中に用紙が足りなくなる場合に有効です。")
        Me.Radio全頁印刷有.UseVisualStyleBackColor = False
        '
        'Check耐力要２階
        '
        Me.Check耐力要２階.AutoSize = True
        Me.Check耐力要２階.BackColor = System.Drawing.SystemColors.Control
        Me.Check耐力要２階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check耐力要２階.Location = New System.Drawing.Point(241, 307)
        Me.Check耐力要２階.Name = "Check耐力要２階"
        Me.Check耐力要２階.Size = New System.Drawing.Size(44, 16)
        Me.Check耐力要２階.TabIndex = 39
        Me.Check耐力要２階.Tag = "0"
        Me.Check耐力要２階.Text = "２階"
        Me.Check耐力要２階.UseVisualStyleBackColor = False
        Me.Check耐力要２階.Visible = False
        '
        'Check耐力要３階
        '
        Me.Check耐力要３階.AutoSize = True
        Me.Check耐力要３階.BackColor = System.Drawing.SystemColors.Control
        Me.Check耐力要３階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check耐力要３階.Location = New System.Drawing.Point(291, 307)
        Me.Check耐力要３階.Name = "Check耐力要３階"
        Me.Check耐力要３階.Size = New System.Drawing.Size(44, 16)
        Me.Check耐力要３階.TabIndex = 38
        Me.Check耐力要３階.Text = "３階"
        Me.Check耐力要３階.UseVisualStyleBackColor = False
        Me.Check耐力要３階.Visible = False
        '
        'Check耐力要１階
        '
        Me.Check耐力要１階.AutoSize = True
        Me.Check耐力要１階.BackColor = System.Drawing.SystemColors.Control
        Me.Check耐力要１階.Location = New System.Drawing.Point(187, 307)
        Me.Check耐力要１階.Name = "Check耐力要１階"
        Me.Check耐力要１階.Size = New System.Drawing.Size(48, 16)
        Me.Check耐力要１階.TabIndex = 37
        Me.Check耐力要１階.Text = "１階"
        Me.Check耐力要１階.UseVisualStyleBackColor = False
        Me.Check耐力要１階.Visible = False
        '
        'Check注意事項
        '
        Me.Check注意事項.BackColor = System.Drawing.Color.White
        Me.Check注意事項.Location = New System.Drawing.Point(14, 373)
        Me.Check注意事項.Name = "Check注意事項"
        Me.Check注意事項.Size = New System.Drawing.Size(167, 16)
        Me.Check注意事項.TabIndex = 36
        Me.Check注意事項.Text = "　注　意　事　項"
        Me.Check注意事項.UseVisualStyleBackColor = False
        '
        'Check必要保有耐力
        '
        Me.Check必要保有耐力.BackColor = System.Drawing.Color.White
        Me.Check必要保有耐力.Location = New System.Drawing.Point(14, 351)
        Me.Check必要保有耐力.Name = "Check必要保有耐力"
        Me.Check必要保有耐力.Size = New System.Drawing.Size(167, 16)
        Me.Check必要保有耐力.TabIndex = 35
        Me.Check必要保有耐力.Text = "　必要保有耐力計算"
        Me.Check必要保有耐力.UseVisualStyleBackColor = False
        '
        'Check劣化度低減
        '
        Me.Check劣化度低減.BackColor = System.Drawing.Color.White
        Me.Check劣化度低減.Location = New System.Drawing.Point(14, 329)
        Me.Check劣化度低減.Name = "Check劣化度低減"
        Me.Check劣化度低減.Size = New System.Drawing.Size(167, 16)
        Me.Check劣化度低減.TabIndex = 34
        Me.Check劣化度低減.Text = "　劣化度低減計算"
        Me.Check劣化度低減.UseVisualStyleBackColor = False
        '
        'Check耐力要素
        '
        Me.Check耐力要素.BackColor = System.Drawing.Color.White
        Me.Check耐力要素.Location = New System.Drawing.Point(14, 307)
        Me.Check耐力要素.Name = "Check耐力要素"
        Me.Check耐力要素.Size = New System.Drawing.Size(167, 16)
        Me.Check耐力要素.TabIndex = 33
        Me.Check耐力要素.Text = "　耐力要素一覧"
        Me.Check耐力要素.UseVisualStyleBackColor = False
        '
        'Check床面積
        '
        Me.Check床面積.BackColor = System.Drawing.Color.White
        Me.Check床面積.Location = New System.Drawing.Point(14, 285)
        Me.Check床面積.Name = "Check床面積"
        Me.Check床面積.Size = New System.Drawing.Size(167, 16)
        Me.Check床面積.TabIndex = 32
        Me.Check床面積.Text = "　床面積算定表"
        Me.Check床面積.UseVisualStyleBackColor = False
        '
        'Check水平構２階
        '
        Me.Check水平構２階.AutoSize = True
        Me.Check水平構２階.BackColor = System.Drawing.SystemColors.Control
        Me.Check水平構２階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check水平構２階.Location = New System.Drawing.Point(241, 219)
        Me.Check水平構２階.Name = "Check水平構２階"
        Me.Check水平構２階.Size = New System.Drawing.Size(44, 16)
        Me.Check水平構２階.TabIndex = 31
        Me.Check水平構２階.Tag = "0"
        Me.Check水平構２階.Text = "２階"
        Me.Check水平構２階.UseVisualStyleBackColor = False
        Me.Check水平構２階.Visible = False
        '
        'Check水平構３階
        '
        Me.Check水平構３階.AutoSize = True
        Me.Check水平構３階.BackColor = System.Drawing.SystemColors.Control
        Me.Check水平構３階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check水平構３階.Location = New System.Drawing.Point(291, 219)
        Me.Check水平構３階.Name = "Check水平構３階"
        Me.Check水平構３階.Size = New System.Drawing.Size(44, 16)
        Me.Check水平構３階.TabIndex = 30
        Me.Check水平構３階.Text = "３階"
        Me.Check水平構３階.UseVisualStyleBackColor = False
        Me.Check水平構３階.Visible = False
        '
        'Check水平構１階
        '
        Me.Check水平構１階.AutoSize = True
        Me.Check水平構１階.BackColor = System.Drawing.SystemColors.Control
        Me.Check水平構１階.Location = New System.Drawing.Point(187, 219)
        Me.Check水平構１階.Name = "Check水平構１階"
        Me.Check水平構１階.Size = New System.Drawing.Size(48, 16)
        Me.Check水平構１階.TabIndex = 29
        Me.Check水平構１階.Text = "１階"
        Me.Check水平構１階.UseVisualStyleBackColor = False
        Me.Check水平構１階.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 147)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 60)
        Me.Button1.TabIndex = 28
        Me.Button1.Tag = "2"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Check平面劣化
        '
        Me.Check平面劣化.AutoSize = True
        Me.Check平面劣化.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面劣化.Location = New System.Drawing.Point(109, 169)
        Me.Check平面劣化.Name = "Check平面劣化"
        Me.Check平面劣化.Size = New System.Drawing.Size(72, 16)
        Me.Check平面劣化.TabIndex = 27
        Me.Check平面劣化.Text = "平面劣化"
        Me.Check平面劣化.UseVisualStyleBackColor = False
        '
        'Check平面接合
        '
        Me.Check平面接合.AutoSize = True
        Me.Check平面接合.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面接合.Location = New System.Drawing.Point(23, 169)
        Me.Check平面接合.Name = "Check平面接合"
        Me.Check平面接合.Size = New System.Drawing.Size(84, 16)
        Me.Check平面接合.TabIndex = 26
        Me.Check平面接合.Text = "平面接合図"
        Me.Check平面接合.UseVisualStyleBackColor = False
        '
        'Check平面基礎
        '
        Me.Check平面基礎.AutoSize = True
        Me.Check平面基礎.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面基礎.Location = New System.Drawing.Point(109, 147)
        Me.Check平面基礎.Name = "Check平面基礎"
        Me.Check平面基礎.Size = New System.Drawing.Size(72, 16)
        Me.Check平面基礎.TabIndex = 25
        Me.Check平面基礎.Text = "平面基礎"
        Me.Check平面基礎.UseVisualStyleBackColor = False
        '
        'Check平面改修
        '
        Me.Check平面改修.AutoSize = True
        Me.Check平面改修.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面改修.Location = New System.Drawing.Point(23, 147)
        Me.Check平面改修.Name = "Check平面改修"
        Me.Check平面改修.Size = New System.Drawing.Size(84, 16)
        Me.Check平面改修.TabIndex = 24
        Me.Check平面改修.Text = "平面改修図"
        Me.Check平面改修.UseVisualStyleBackColor = False
        '
        'Check壁仕様一覧
        '
        Me.Check壁仕様一覧.BackColor = System.Drawing.Color.White
        Me.Check壁仕様一覧.Location = New System.Drawing.Point(14, 263)
        Me.Check壁仕様一覧.Name = "Check壁仕様一覧"
        Me.Check壁仕様一覧.Size = New System.Drawing.Size(167, 16)
        Me.Check壁仕様一覧.TabIndex = 23
        Me.Check壁仕様一覧.Text = "　耐力要素壁仕様一覧"
        Me.Check壁仕様一覧.UseVisualStyleBackColor = False
        '
        'Check建物概要
        '
        Me.Check建物概要.BackColor = System.Drawing.Color.White
        Me.Check建物概要.Location = New System.Drawing.Point(14, 241)
        Me.Check建物概要.Name = "Check建物概要"
        Me.Check建物概要.Size = New System.Drawing.Size(167, 16)
        Me.Check建物概要.TabIndex = 22
        Me.Check建物概要.Text = "　建物概要"
        Me.Check建物概要.UseVisualStyleBackColor = False
        '
        'Check水平構面
        '
        Me.Check水平構面.BackColor = System.Drawing.Color.White
        Me.Check水平構面.Location = New System.Drawing.Point(14, 219)
        Me.Check水平構面.Name = "Check水平構面"
        Me.Check水平構面.Size = New System.Drawing.Size(167, 16)
        Me.Check水平構面.TabIndex = 21
        Me.Check水平構面.Text = "　水平構面図"
        Me.Check水平構面.UseVisualStyleBackColor = False
        '
        'Check平面図
        '
        Me.Check平面図.BackColor = System.Drawing.Color.White
        Me.Check平面図.Location = New System.Drawing.Point(14, 125)
        Me.Check平面図.Name = "Check平面図"
        Me.Check平面図.Size = New System.Drawing.Size(167, 16)
        Me.Check平面図.TabIndex = 20
        Me.Check平面図.Text = "　平　面　図"
        Me.Check平面図.UseVisualStyleBackColor = False
        '
        'Check壁仕様２
        '
        Me.Check壁仕様２.AutoSize = True
        Me.Check壁仕様２.BackColor = System.Drawing.SystemColors.Control
        Me.Check壁仕様２.Location = New System.Drawing.Point(253, 263)
        Me.Check壁仕様２.Name = "Check壁仕様２"
        Me.Check壁仕様２.Size = New System.Drawing.Size(60, 16)
        Me.Check壁仕様２.TabIndex = 19
        Me.Check壁仕様２.Tag = "0"
        Me.Check壁仕様２.Text = "仕様図２"
        Me.Check壁仕様２.UseVisualStyleBackColor = False
        '
        'Check壁仕様１
        '
        Me.Check壁仕様１.AutoSize = True
        Me.Check壁仕様１.BackColor = System.Drawing.SystemColors.Control
        Me.Check壁仕様１.Location = New System.Drawing.Point(187, 263)
        Me.Check壁仕様１.Name = "Check壁仕様１"
        Me.Check壁仕様１.Size = New System.Drawing.Size(60, 16)
        Me.Check壁仕様１.TabIndex = 18
        Me.Check壁仕様１.Tag = "1"
        Me.Check壁仕様１.Text = "仕様図１"
        Me.Check壁仕様１.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.groupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox4.Controls.Add(Me.Radio原点右下)
        Me.groupBox4.Controls.Add(Me.Radio原点左下)
        Me.groupBox4.Controls.Add(Me.Radio原点右上)
        Me.groupBox4.Controls.Add(Me.Radio原点左上)
        Me.groupBox4.Controls.Add(Me.Radio原点ＤＦ)
        Me.groupBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox4.ForeColor = System.Drawing.Color.Black
        Me.groupBox4.Location = New System.Drawing.Point(187, 143)
        Me.groupBox4.Name = "GroupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(145, 46)
        Me.groupBox4.TabIndex = 17
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "原点位置"
        '
        'Radio原点右下
        '
        Me.Radio原点右下.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio原点右下.BackColor = System.Drawing.SystemColors.Control
        Me.Radio原点右下.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio原点右下.Location = New System.Drawing.Point(100, 26)
        Me.Radio原点右下.Name = "Radio原点右下"
        Me.Radio原点右下.Size = New System.Drawing.Size(39, 18)
        Me.Radio原点右下.TabIndex = 12
        Me.Radio原点右下.TabStop = True
        Me.Radio原点右下.Tag = "4"
        Me.Radio原点右下.Text = "右下"
        Me.Radio原点右下.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Radio原点右下.UseVisualStyleBackColor = False
        '
        'Radio原点左下
        '
        Me.Radio原点左下.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio原点左下.BackColor = System.Drawing.SystemColors.Control
        Me.Radio原点左下.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio原点左下.Location = New System.Drawing.Point(55, 26)
        Me.Radio原点左下.Name = "Radio原点左下"
        Me.Radio原点左下.Size = New System.Drawing.Size(39, 18)
        Me.Radio原点左下.TabIndex = 11
        Me.Radio原点左下.TabStop = True
        Me.Radio原点左下.Tag = "1"
        Me.Radio原点左下.Text = "左下"
        Me.Radio原点左下.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Radio原点左下.UseVisualStyleBackColor = False
        '
        'Radio原点右上
        '
        Me.Radio原点右上.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio原点右上.BackColor = System.Drawing.SystemColors.Control
        Me.Radio原点右上.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio原点右上.Location = New System.Drawing.Point(100, 8)
        Me.Radio原点右上.Name = "Radio原点右上"
        Me.Radio原点右上.Size = New System.Drawing.Size(39, 18)
        Me.Radio原点右上.TabIndex = 10
        Me.Radio原点右上.TabStop = True
        Me.Radio原点右上.Tag = "3"
        Me.Radio原点右上.Text = "右上"
        Me.Radio原点右上.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Radio原点右上.UseVisualStyleBackColor = False
        '
        'Radio原点左上
        '
        Me.Radio原点左上.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio原点左上.BackColor = System.Drawing.SystemColors.Control
        Me.Radio原点左上.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio原点左上.Location = New System.Drawing.Point(55, 8)
        Me.Radio原点左上.Name = "Radio原点左上"
        Me.Radio原点左上.Size = New System.Drawing.Size(39, 18)
        Me.Radio原点左上.TabIndex = 9
        Me.Radio原点左上.TabStop = True
        Me.Radio原点左上.Tag = "2"
        Me.Radio原点左上.Text = "左上"
        Me.Radio原点左上.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Radio原点左上.UseVisualStyleBackColor = False
        '
        'Radio原点ＤＦ
        '
        Me.Radio原点ＤＦ.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio原点ＤＦ.BackColor = System.Drawing.SystemColors.Control
        Me.Radio原点ＤＦ.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Radio原点ＤＦ.Location = New System.Drawing.Point(10, 18)
        Me.Radio原点ＤＦ.Name = "Radio原点ＤＦ"
        Me.Radio原点ＤＦ.Size = New System.Drawing.Size(39, 18)
        Me.Radio原点ＤＦ.TabIndex = 8
        Me.Radio原点ＤＦ.TabStop = True
        Me.Radio原点ＤＦ.Tag = "0"
        Me.Radio原点ＤＦ.Text = "既定"
        Me.Radio原点ＤＦ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Radio原点ＤＦ.UseVisualStyleBackColor = False
        '
        'Check平面２階
        '
        Me.Check平面２階.AutoSize = True
        Me.Check平面２階.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面２階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check平面２階.Location = New System.Drawing.Point(241, 125)
        Me.Check平面２階.Name = "Check平面２階"
        Me.Check平面２階.Size = New System.Drawing.Size(44, 16)
        Me.Check平面２階.TabIndex = 14
        Me.Check平面２階.Tag = "0"
        Me.Check平面２階.Text = "２階"
        Me.Check平面２階.UseVisualStyleBackColor = False
        Me.Check平面２階.Visible = False
        '
        'Check平面３階
        '
        Me.Check平面３階.AutoSize = True
        Me.Check平面３階.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面３階.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check平面３階.Location = New System.Drawing.Point(291, 125)
        Me.Check平面３階.Name = "Check平面３階"
        Me.Check平面３階.Size = New System.Drawing.Size(44, 16)
        Me.Check平面３階.TabIndex = 13
        Me.Check平面３階.Text = "３階"
        Me.Check平面３階.UseVisualStyleBackColor = False
        Me.Check平面３階.Visible = False
        '
        'Check平面１階
        '
        Me.Check平面１階.AutoSize = True
        Me.Check平面１階.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面１階.Location = New System.Drawing.Point(187, 125)
        Me.Check平面１階.Name = "Check平面１階"
        Me.Check平面１階.Size = New System.Drawing.Size(48, 16)
        Me.Check平面１階.TabIndex = 12
        Me.Check平面１階.Text = "１階"
        Me.Check平面１階.UseVisualStyleBackColor = False
        Me.Check平面１階.Visible = False
        '
        'Check建物概要調査Ｂ
        '
        Me.Check建物概要調査Ｂ.AutoSize = True
        Me.Check建物概要調査Ｂ.BackColor = System.Drawing.SystemColors.Control
        Me.Check建物概要調査Ｂ.Location = New System.Drawing.Point(241, 59)
        Me.Check建物概要調査Ｂ.Name = "Check建物概要調査Ｂ"
        Me.Check建物概要調査Ｂ.Size = New System.Drawing.Size(48, 16)
        Me.Check建物概要調査Ｂ.TabIndex = 11
        Me.Check建物概要調査Ｂ.Text = "Ｂ表－"
        Me.Check建物概要調査Ｂ.UseVisualStyleBackColor = False
        '
        'Check建物概要調査Ａ
        '
        Me.Check建物概要調査Ａ.AutoSize = True
        Me.Check建物概要調査Ａ.BackColor = System.Drawing.SystemColors.Control
        Me.Check建物概要調査Ａ.Location = New System.Drawing.Point(187, 59)
        Me.Check建物概要調査Ａ.Name = "Check建物概要調査Ａ"
        Me.Check建物概要調査Ａ.Size = New System.Drawing.Size(48, 16)
        Me.Check建物概要調査Ａ.TabIndex = 10
        Me.Check建物概要調査Ａ.Text = "Ａ表－"
        Me.Check建物概要調査Ａ.UseVisualStyleBackColor = False
        '
        'Check伝統老朽度
        '
        Me.Check伝統老朽度.BackColor = System.Drawing.Color.White
        Me.Check伝統老朽度.Location = New System.Drawing.Point(14, 103)
        Me.Check伝統老朽度.Name = "Check伝統老朽度"
        Me.Check伝統老朽度.Size = New System.Drawing.Size(167, 16)
        Me.Check伝統老朽度.TabIndex = 4
        Me.Check伝統老朽度.Text = "　伝統的老朽度計算シート"
        Me.Check伝統老朽度.UseVisualStyleBackColor = False
        '
        'Check聞取調査
        '
        Me.Check聞取調査.BackColor = System.Drawing.Color.White
        Me.Check聞取調査.Location = New System.Drawing.Point(14, 81)
        Me.Check聞取調査.Name = "Check聞取調査"
        Me.Check聞取調査.Size = New System.Drawing.Size(229, 16)
        Me.Check聞取調査.TabIndex = 3
        Me.Check聞取調査.Text = "　調　査　表（聞き取り調査）"
        Me.Check聞取調査.UseVisualStyleBackColor = False
        '
        'Check建物概要調査
        '
        Me.Check建物概要調査.BackColor = System.Drawing.Color.White
        Me.Check建物概要調査.Location = New System.Drawing.Point(14, 59)
        Me.Check建物概要調査.Name = "Check建物概要調査"
        Me.Check建物概要調査.Size = New System.Drawing.Size(167, 16)
        Me.Check建物概要調査.TabIndex = 2
        Me.Check建物概要調査.Text = "　建物概要調査票"
        Me.Check建物概要調査.UseVisualStyleBackColor = False
        '
        'Check総合評価
        '
        Me.Check総合評価.BackColor = System.Drawing.Color.White
        Me.Check総合評価.Location = New System.Drawing.Point(14, 37)
        Me.Check総合評価.Name = "Check総合評価"
        Me.Check総合評価.Size = New System.Drawing.Size(167, 16)
        Me.Check総合評価.TabIndex = 1
        Me.Check総合評価.Text = "　総合評価表"
        Me.Check総合評価.UseVisualStyleBackColor = False
        '
        'Check表紙
        '
        Me.Check表紙.BackColor = System.Drawing.Color.White
        Me.Check表紙.Location = New System.Drawing.Point(14, 15)
        Me.Check表紙.Name = "Check表紙"
        Me.Check表紙.Size = New System.Drawing.Size(167, 16)
        Me.Check表紙.TabIndex = 0
        Me.Check表紙.Text = "　表　紙"
        Me.Check表紙.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.groupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox2.Controls.Add(Me.Check接合)
        Me.groupBox2.Controls.Add(Me.Check全頁選択)
        Me.groupBox2.Controls.Add(Me.Check平面図金物)
        Me.groupBox2.Controls.Add(Me.groupBox5)
        Me.groupBox2.Controls.Add(Me.Check金物一覧表)
        Me.groupBox2.Controls.Add(Me.Text軸組斜め軸)
        Me.groupBox2.Controls.Add(Me.Text軸組Ｙ方向Ｘ名)
        Me.groupBox2.Controls.Add(Me.Text軸組Ｘ方向Ｙ名)
        Me.groupBox2.Controls.Add(Me.label6)
        Me.groupBox2.Controls.Add(Me.label5)
        Me.groupBox2.Controls.Add(Me.label4)
        Me.groupBox2.Controls.Add(Me.label3)
        Me.groupBox2.Controls.Add(Me.label2)
        Me.groupBox2.Controls.Add(Me.label1)
        Me.groupBox2.Controls.Add(Me.Check補足説明)
        Me.groupBox2.Controls.Add(Me.CheckＮ値一覧)
        Me.groupBox2.Controls.Add(Me.Check軸組斜め方向)
        Me.groupBox2.Controls.Add(Me.Check軸組Ｙ方向)
        Me.groupBox2.Controls.Add(Me.Check軸組Ｘ方向)
        Me.groupBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox2.ForeColor = System.Drawing.Color.Black
        Me.groupBox2.Location = New System.Drawing.Point(357, 4)
        Me.groupBox2.Name = "GroupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(150, 399)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "調査図"
        '
        'Check接合
        '
        Me.Check接合.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Check接合.Appearance = System.Windows.Forms.Appearance.Button
        Me.Check接合.BackColor = System.Drawing.SystemColors.Control
        Me.Check接合.ForeColor = System.Drawing.Color.Black
        Me.Check接合.Location = New System.Drawing.Point(15, 345)
        Me.Check接合.Name = "Check接合"
        Me.Check接合.Size = New System.Drawing.Size(120, 22)
        Me.Check接合.TabIndex = 50
        Me.Check接合.Text = "全頁(通し)印刷"
        Me.Check接合.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Check接合, "平面図、釘金物図が同図面に含まれる場合、　連続印刷が出来るように制限すると大きな用紙を利用" & _
                "する場合に不便な場合が多いため、規制から外しました。")
        Me.Check接合.UseVisualStyleBackColor = False
        '
        'Check全頁選択
        '
        Me.Check全頁選択.Appearance = System.Windows.Forms.Appearance.Button
        Me.Check全頁選択.BackColor = System.Drawing.SystemColors.Control
        Me.Check全頁選択.Location = New System.Drawing.Point(15, 369)
        Me.Check全頁選択.Name = "Check全頁選択"
        Me.Check全頁選択.Size = New System.Drawing.Size(120, 22)
        Me.Check全頁選択.TabIndex = 49
        Me.Check全頁選択.Tag = "2"
        Me.Check全頁選択.Text = "全　頁　選　択"
        Me.Check全頁選択.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Check全頁選択.UseVisualStyleBackColor = False
        '
        'Check平面図金物
        '
        Me.Check平面図金物.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面図金物.Location = New System.Drawing.Point(22, 186)
        Me.Check平面図金物.Name = "Check平面図金物"
        Me.Check平面図金物.Size = New System.Drawing.Size(110, 16)
        Me.Check平面図金物.TabIndex = 47
        Me.Check平面図金物.Tag = "0"
        Me.Check平面図金物.Text = "金物入平面図"
        Me.Check平面図金物.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.groupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox5.Controls.Add(Me.Check室名表示)
        Me.groupBox5.Controls.Add(Me.CheckＮ値表示)
        Me.groupBox5.Controls.Add(Me.Check壁倍率表示)
        Me.groupBox5.Controls.Add(Me.Check金物数量)
        Me.groupBox5.Location = New System.Drawing.Point(16, 202)
        Me.groupBox5.Name = "GroupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(125, 82)
        Me.groupBox5.TabIndex = 48
        Me.groupBox5.TabStop = False
        '
        'Check室名表示
        '
        Me.Check室名表示.BackColor = System.Drawing.SystemColors.Control
        Me.Check室名表示.Location = New System.Drawing.Point(6, 61)
        Me.Check室名表示.Name = "Check室名表示"
        Me.Check室名表示.Size = New System.Drawing.Size(73, 16)
        Me.Check室名表示.TabIndex = 34
        Me.Check室名表示.Tag = "1"
        Me.Check室名表示.Text = "室名表示"
        Me.Check室名表示.UseVisualStyleBackColor = False
        '
        'CheckＮ値表示
        '
        Me.CheckＮ値表示.BackColor = System.Drawing.SystemColors.Control
        Me.CheckＮ値表示.Location = New System.Drawing.Point(6, 44)
        Me.CheckＮ値表示.Name = "CheckＮ値表示"
        Me.CheckＮ値表示.Size = New System.Drawing.Size(73, 16)
        Me.CheckＮ値表示.TabIndex = 32
        Me.CheckＮ値表示.Tag = "1"
        Me.CheckＮ値表示.Text = "Ｎ値表示"
        Me.CheckＮ値表示.UseVisualStyleBackColor = False
        '
        'Check壁倍率表示
        '
        Me.Check壁倍率表示.BackColor = System.Drawing.SystemColors.Control
        Me.Check壁倍率表示.Location = New System.Drawing.Point(6, 27)
        Me.Check壁倍率表示.Name = "Check壁倍率表示"
        Me.Check壁倍率表示.Size = New System.Drawing.Size(110, 16)
        Me.Check壁倍率表示.TabIndex = 31
        Me.Check壁倍率表示.Tag = "0"
        Me.Check壁倍率表示.Text = "壁倍率表示"
        Me.Check壁倍率表示.UseVisualStyleBackColor = False
        '
        'Check金物数量
        '
        Me.Check金物数量.BackColor = System.Drawing.SystemColors.Control
        Me.Check金物数量.Location = New System.Drawing.Point(6, 10)
        Me.Check金物数量.Name = "Check金物数量"
        Me.Check金物数量.Size = New System.Drawing.Size(110, 16)
        Me.Check金物数量.TabIndex = 30
        Me.Check金物数量.Tag = "2"
        Me.Check金物数量.Text = "金物数量"
        Me.Check金物数量.UseVisualStyleBackColor = False
        '
        'Check金物一覧表
        '
        Me.Check金物一覧表.BackColor = System.Drawing.SystemColors.Control
        Me.Check金物一覧表.Location = New System.Drawing.Point(22, 168)
        Me.Check金物一覧表.Name = "Check金物一覧表"
        Me.Check金物一覧表.Size = New System.Drawing.Size(110, 16)
        Me.Check金物一覧表.TabIndex = 46
        Me.Check金物一覧表.Tag = "1"
        Me.Check金物一覧表.Text = "金物一覧表"
        Me.Check金物一覧表.UseVisualStyleBackColor = False
        '
        'Text軸組斜め軸
        '
        Me.Text軸組斜め軸.Location = New System.Drawing.Point(104, 122)
        Me.Text軸組斜め軸.Name = "Text軸組斜め軸"
        Me.Text軸組斜め軸.Size = New System.Drawing.Size(20, 19)
        Me.Text軸組斜め軸.TabIndex = 43
        '
        'Text軸組Ｙ方向Ｘ名
        '
        Me.Text軸組Ｙ方向Ｘ名.Location = New System.Drawing.Point(104, 79)
        Me.Text軸組Ｙ方向Ｘ名.Name = "Text軸組Ｙ方向Ｘ名"
        Me.Text軸組Ｙ方向Ｘ名.Size = New System.Drawing.Size(20, 19)
        Me.Text軸組Ｙ方向Ｘ名.TabIndex = 42
        '
        'Text軸組Ｘ方向Ｙ名
        '
        Me.Text軸組Ｘ方向Ｙ名.Location = New System.Drawing.Point(104, 37)
        Me.Text軸組Ｘ方向Ｙ名.Name = "Text軸組Ｘ方向Ｙ名"
        Me.Text軸組Ｘ方向Ｙ名.Size = New System.Drawing.Size(20, 19)
        Me.Text軸組Ｘ方向Ｙ名.TabIndex = 37
        '
        'Label6
        '
        Me.label6.AutoSize = True
        Me.label6.BackColor = System.Drawing.SystemColors.Control
        Me.label6.Location = New System.Drawing.Point(89, 125)
        Me.label6.Name = "Label6"
        Me.label6.Size = New System.Drawing.Size(17, 12)
        Me.label6.TabIndex = 45
        Me.label6.Text = "－＞"
        '
        'Label5
        '
        Me.label5.AutoSize = True
        Me.label5.BackColor = System.Drawing.SystemColors.Control
        Me.label5.Location = New System.Drawing.Point(89, 82)
        Me.label5.Name = "Label5"
        Me.label5.Size = New System.Drawing.Size(17, 12)
        Me.label5.TabIndex = 44
        Me.label5.Text = "＞－"
        '
        'Label4
        '
        Me.label4.AutoSize = True
        Me.label4.BackColor = System.Drawing.SystemColors.Control
        Me.label4.Location = New System.Drawing.Point(123, 125)
        Me.label4.Name = "Label4"
        Me.label4.Size = New System.Drawing.Size(17, 12)
        Me.label4.TabIndex = 41
        Me.label4.Text = "数字"
        '
        'Label3
        '
        Me.label3.AutoSize = True
        Me.label3.BackColor = System.Drawing.SystemColors.Control
        Me.label3.Location = New System.Drawing.Point(123, 82)
        Me.label3.Name = "Label3"
        Me.label3.Size = New System.Drawing.Size(17, 12)
        Me.label3.TabIndex = 40
        Me.label3.Text = "数字"
        '
        'Label2
        '
        Me.label2.AutoSize = True
        Me.label2.BackColor = System.Drawing.SystemColors.Control
        Me.label2.Location = New System.Drawing.Point(123, 40)
        Me.label2.Name = "Label2"
        Me.label2.Size = New System.Drawing.Size(17, 12)
        Me.label2.TabIndex = 39
        Me.label2.Text = "数字"
        '
        'Label1
        '
        Me.label1.AutoSize = True
        Me.label1.BackColor = System.Drawing.SystemColors.Control
        Me.label1.Location = New System.Drawing.Point(89, 40)
        Me.label1.Name = "Label1"
        Me.label1.Size = New System.Drawing.Size(17, 12)
        Me.label1.TabIndex = 38
        Me.label1.Text = "＞－"
        '
        'Check補足説明
        '
        Me.Check補足説明.BackColor = System.Drawing.Color.White
        Me.Check補足説明.Location = New System.Drawing.Point(6, 290)
        Me.Check補足説明.Name = "Check補足説明"
        Me.Check補足説明.Size = New System.Drawing.Size(135, 28)
        Me.Check補足説明.TabIndex = 36
        Me.Check補足説明.Text = "　補足説明書"
        Me.Check補足説明.UseVisualStyleBackColor = False
        '
        'CheckＮ値一覧
        '
        Me.CheckＮ値一覧.BackColor = System.Drawing.Color.White
        Me.CheckＮ値一覧.Location = New System.Drawing.Point(6, 147)
        Me.CheckＮ値一覧.Name = "CheckＮ値一覧"
        Me.CheckＮ値一覧.Size = New System.Drawing.Size(135, 16)
        Me.CheckＮ値一覧.TabIndex = 35
        Me.CheckＮ値一覧.Text = "　Ｎ値一覧表"
        Me.CheckＮ値一覧.UseVisualStyleBackColor = False
        '
        'Check軸組斜め方向
        '
        Me.Check軸組斜め方向.BackColor = System.Drawing.Color.White
        Me.Check軸組斜め方向.Location = New System.Drawing.Point(6, 104)
        Me.Check軸組斜め方向.Name = "Check軸組斜め方向"
        Me.Check軸組斜め方向.Size = New System.Drawing.Size(135, 16)
        Me.Check軸組斜め方向.TabIndex = 34
        Me.Check軸組斜め方向.Text = "　軸組斜め方向矩計図"
        Me.Check軸組斜め方向.UseVisualStyleBackColor = False
        '
        'Check軸組Ｙ方向
        '
        Me.Check軸組Ｙ方向.BackColor = System.Drawing.Color.White
        Me.Check軸組Ｙ方向.Location = New System.Drawing.Point(6, 61)
        Me.Check軸組Ｙ方向.Name = "Check軸組Ｙ方向"
        Me.Check軸組Ｙ方向.Size = New System.Drawing.Size(135, 16)
        Me.Check軸組Ｙ方向.TabIndex = 33
        Me.Check軸組Ｙ方向.Text = "　軸組Ｙ方向矩計図"
        Me.Check軸組Ｙ方向.UseVisualStyleBackColor = False
        '
        'Check軸組Ｘ方向
        '
        Me.Check軸組Ｘ方向.BackColor = System.Drawing.Color.White
        Me.Check軸組Ｘ方向.Location = New System.Drawing.Point(6, 18)
        Me.Check軸組Ｘ方向.Name = "Check軸組Ｘ方向"
        Me.Check軸組Ｘ方向.Size = New System.Drawing.Size(135, 16)
        Me.Check軸組Ｘ方向.TabIndex = 32
        Me.Check軸組Ｘ方向.Text = "　軸組Ｘ方向矩計図"
        Me.Check軸組Ｘ方向.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.groupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.groupBox3.Controls.Add(Me.Checkズレ修正)
        Me.groupBox3.Controls.Add(Me.Combo給紙)
        Me.groupBox3.Controls.Add(Me.Text印刷開始番号)
        Me.groupBox3.Controls.Add(Me.label11)
        Me.groupBox3.Controls.Add(Me.Text印刷部数)
        Me.groupBox3.Controls.Add(Me.label10)
        Me.groupBox3.Controls.Add(Me.label9)
        Me.groupBox3.Controls.Add(Me.Label印刷方法)
        Me.groupBox3.Controls.Add(Me.label7)
        Me.groupBox3.Controls.Add(Me.Checkページ印刷)
        Me.groupBox3.Controls.Add(Me.Check頁印刷中央下)
        Me.groupBox3.Controls.Add(Me.Check平面図Ａ３)
        Me.groupBox3.Controls.Add(Me.Check縮小印刷)
        Me.groupBox3.Controls.Add(Me.Check目次印刷)
        Me.groupBox3.Controls.Add(Me.Checkグリッド印刷)
        Me.groupBox3.Controls.Add(Me.Checkカラー印刷)
        Me.groupBox3.Controls.Add(Me.Check日付印刷)
        Me.groupBox3.Controls.Add(Me.Check給紙方法)
        Me.groupBox3.Controls.Add(Me.Comboプリンター)
        Me.groupBox3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBox3.ForeColor = System.Drawing.Color.Black
        Me.groupBox3.Location = New System.Drawing.Point(6, 409)
        Me.groupBox3.Name = "GroupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(273, 179)
        Me.groupBox3.TabIndex = 2
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "印刷設定"
        '
        'Checkズレ修正
        '
        Me.Checkズレ修正.AutoSize = True
        Me.Checkズレ修正.BackColor = System.Drawing.SystemColors.Control
        Me.Checkズレ修正.Location = New System.Drawing.Point(196, 42)
        Me.Checkズレ修正.Name = "Checkズレ修正"
        Me.Checkズレ修正.Size = New System.Drawing.Size(72, 16)
        Me.Checkズレ修正.TabIndex = 53
        Me.Checkズレ修正.Text = "印刷ズレ"
        Me.ToolTip1.SetToolTip(Me.Checkズレ修正, "便宜上、自動選択するプリンター「PDF」の場合は、注意書きとして操作説明書には記載せずお" & _
                "ります。")
        Me.Checkズレ修正.UseVisualStyleBackColor = False
        '
        'Combo給紙
        '
        Me.Combo給紙.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo給紙.FormattingEnabled = True
        Me.Combo給紙.IntegralHeight = False
        Me.Combo給紙.Location = New System.Drawing.Point(80, 40)
        Me.Combo給紙.Name = "Combo給紙"
        Me.Combo給紙.Size = New System.Drawing.Size(110, 20)
        Me.Combo給紙.TabIndex = 1
        '
        'Text印刷開始番号
        '
        Me.Text印刷開始番号.BackColor = System.Drawing.SystemColors.Window
        Me.Text印刷開始番号.Location = New System.Drawing.Point(157, 152)
        Me.Text印刷開始番号.Name = "Text印刷開始番号"
        Me.Text印刷開始番号.Size = New System.Drawing.Size(33, 19)
        Me.Text印刷開始番号.TabIndex = 50
        '
        'Label11
        '
        Me.label11.AutoSize = True
        Me.label11.BackColor = System.Drawing.SystemColors.Control
        Me.label11.Location = New System.Drawing.Point(93, 155)
        Me.label11.Name = "Label11"
        Me.label11.Size = New System.Drawing.Size(65, 12)
        Me.label11.TabIndex = 49
        Me.label11.Text = "開始番号："
        '
        'Text印刷部数
        '
        Me.Text印刷部数.Location = New System.Drawing.Point(215, 67)
        Me.Text印刷部数.Name = "Text印刷部数"
        Me.Text印刷部数.Size = New System.Drawing.Size(33, 19)
        Me.Text印刷部数.TabIndex = 48
        '
        'Label10
        '
        Me.label10.AutoSize = True
        Me.label10.BackColor = System.Drawing.SystemColors.Control
        Me.label10.Location = New System.Drawing.Point(249, 70)
        Me.label10.Name = "Label10"
        Me.label10.Size = New System.Drawing.Size(17, 12)
        Me.label10.TabIndex = 47
        Me.label10.Text = "部数"
        '
        'Label9
        '
        Me.label9.AutoSize = True
        Me.label9.BackColor = System.Drawing.SystemColors.Control
        Me.label9.Location = New System.Drawing.Point(186, 70)
        Me.label9.Name = "Label9"
        Me.label9.Size = New System.Drawing.Size(29, 12)
        Me.label9.TabIndex = 46
        Me.label9.Text = "設定："
        '
        'Label印刷方法
        '
        Me.Label印刷方法.BackColor = System.Drawing.Color.White
        Me.Label印刷方法.Location = New System.Drawing.Point(198, 155)
        Me.Label印刷方法.Name = "Label印刷方法"
        Me.Label印刷方法.Size = New System.Drawing.Size(170, 13)
        Me.Label印刷方法.TabIndex = 45
        Me.Label印刷方法.Text = "製図用紙セット "
        Me.Label印刷方法.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label印刷方法.Visible = False
        '
        'Label7
        '
        Me.label7.BackColor = System.Drawing.Color.White
        Me.label7.Location = New System.Drawing.Point(12, 70)
        Me.label7.Name = "Label7"
        Me.label7.Size = New System.Drawing.Size(170, 12)
        Me.label7.TabIndex = 44
        Me.label7.Text = "   部数連続印刷(連数印刷)"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Checkページ印刷
        '
        Me.Checkページ印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Checkページ印刷.Location = New System.Drawing.Point(10, 154)
        Me.Checkページ印刷.Name = "Checkページ印刷"
        Me.Checkページ印刷.Size = New System.Drawing.Size(89, 16)
        Me.Checkページ印刷.TabIndex = 42
        Me.Checkページ印刷.Text = "ページ印刷"
        Me.Checkページ印刷.UseVisualStyleBackColor = False
        '
        'Check頁印刷中央下
        '
        Me.Check頁印刷中央下.BackColor = System.Drawing.SystemColors.Control
        Me.Check頁印刷中央下.Location = New System.Drawing.Point(168, 135)
        Me.Check頁印刷中央下.Name = "Check頁印刷中央下"
        Me.Check頁印刷中央下.Size = New System.Drawing.Size(100, 16)
        Me.Check頁印刷中央下.TabIndex = 41
        Me.Check頁印刷中央下.Text = "ページ（下配置）"
        Me.Check頁印刷中央下.UseVisualStyleBackColor = False
        '
        'Check平面図Ａ３
        '
        Me.Check平面図Ａ３.BackColor = System.Drawing.SystemColors.Control
        Me.Check平面図Ａ３.Location = New System.Drawing.Point(10, 135)
        Me.Check平面図Ａ３.Name = "Check平面図Ａ３"
        Me.Check平面図Ａ３.Size = New System.Drawing.Size(148, 16)
        Me.Check平面図Ａ３.TabIndex = 40
        Me.Check平面図Ａ３.Text = "　　平　面　図     Ａ３版"
        Me.Check平面図Ａ３.UseVisualStyleBackColor = False
        '
        'Check縮小印刷
        '
        Me.Check縮小印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Check縮小印刷.Location = New System.Drawing.Point(83, 116)
        Me.Check縮小印刷.Name = "Check縮小印刷"
        Me.Check縮小印刷.Size = New System.Drawing.Size(73, 16)
        Me.Check縮小印刷.TabIndex = 38
        Me.Check縮小印刷.Text = "縮小印刷"
        Me.Check縮小印刷.UseVisualStyleBackColor = False
        '
        'Check目次印刷
        '
        Me.Check目次印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Check目次印刷.Location = New System.Drawing.Point(10, 116)
        Me.Check目次印刷.Name = "Check目次印刷"
        Me.Check目次印刷.Size = New System.Drawing.Size(73, 16)
        Me.Check目次印刷.TabIndex = 37
        Me.Check目次印刷.Text = "目次印刷"
        Me.Check目次印刷.UseVisualStyleBackColor = False
        '
        'Checkグリッド印刷
        '
        Me.Checkグリッド印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Checkグリッド印刷.Location = New System.Drawing.Point(168, 97)
        Me.Checkグリッド印刷.Name = "Checkグリッド印刷"
        Me.Checkグリッド印刷.Size = New System.Drawing.Size(104, 16)
        Me.Checkグリッド印刷.TabIndex = 36
        Me.Checkグリッド印刷.Text = "グリッド入り印刷"
        Me.Checkグリッド印刷.UseVisualStyleBackColor = False
        '
        'Checkカラー印刷
        '
        Me.Checkカラー印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Checkカラー印刷.Location = New System.Drawing.Point(83, 97)
        Me.Checkカラー印刷.Name = "Checkカラー印刷"
        Me.Checkカラー印刷.Size = New System.Drawing.Size(84, 16)
        Me.Checkカラー印刷.TabIndex = 35
        Me.Checkカラー印刷.Text = "カラー印刷"
        Me.Checkカラー印刷.UseVisualStyleBackColor = False
        '
        'Check日付印刷
        '
        Me.Check日付印刷.BackColor = System.Drawing.SystemColors.Control
        Me.Check日付印刷.Location = New System.Drawing.Point(10, 97)
        Me.Check日付印刷.Name = "Check日付印刷"
        Me.Check日付印刷.Size = New System.Drawing.Size(73, 16)
        Me.Check日付印刷.TabIndex = 34
        Me.Check日付印刷.Text = "日付印刷"
        Me.Check日付印刷.UseVisualStyleBackColor = False
        '
        'Check給紙方法
        '
        Me.Check給紙方法.BackColor = System.Drawing.SystemColors.Control
        Me.Check給紙方法.Location = New System.Drawing.Point(10, 42)
        Me.Check給紙方法.Name = "Check給紙方法"
        Me.Check給紙方法.Size = New System.Drawing.Size(73, 16)
        Me.Check給紙方法.TabIndex = 33
        Me.Check給紙方法.Text = "給紙方法"
        Me.Check給紙方法.UseVisualStyleBackColor = False
        '
        'Comboプリンター
        '
        Me.Comboプリンター.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Comboプリンター.FormattingEnabled = True
        Me.Comboプリンター.IntegralHeight = False
        Me.Comboプリンター.Location = New System.Drawing.Point(10, 15)
        Me.Comboプリンター.Name = "Comboプリンター"
        Me.Comboプリンター.Size = New System.Drawing.Size(253, 20)
        Me.Comboプリンター.Sorted = True
        Me.Comboプリンター.TabIndex = 0
        '
        'Buttonキャンセル
        '
        Me.Buttonキャンセル.Location = New System.Drawing.Point(403, 521)
        Me.Buttonキャンセル.Name = "Buttonキャンセル"
        Me.Buttonキャンセル.Size = New System.Drawing.Size(103, 34)
        Me.Buttonキャンセル.TabIndex = 4
        Me.Buttonキャンセル.Tag = "2"
        Me.Buttonキャンセル.Text = "　閉じる（メニュー）"
        Me.Buttonキャンセル.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.listBox1.FormattingEnabled = True
        Me.listBox1.ItemHeight = 12
        Me.listBox1.Location = New System.Drawing.Point(308, 588)
        Me.listBox1.Name = "ListBox1"
        Me.listBox1.Size = New System.Drawing.Size(105, 16)
        Me.listBox1.Sorted = True
        Me.listBox1.TabIndex = 5
        Me.listBox1.Visible = False
        '
        'ListBox2
        '
        Me.listBox2.FormattingEnabled = True
        Me.listBox2.ItemHeight = 12
        Me.listBox2.Location = New System.Drawing.Point(308, 610)
        Me.listBox2.Name = "ListBox2"
        Me.listBox2.Size = New System.Drawing.Size(105, 16)
        Me.listBox2.Sorted = True
        Me.listBox2.TabIndex = 6
        Me.listBox2.Visible = False
        '
        'ListBox3
        '
        Me.listBox3.FormattingEnabled = True
        Me.listBox3.ItemHeight = 12
        Me.listBox3.Location = New System.Drawing.Point(419, 588)
        Me.listBox3.Name = "ListBox3"
        Me.listBox3.Size = New System.Drawing.Size(105, 16)
        Me.listBox3.Sorted = True
        Me.listBox3.TabIndex = 7
        Me.listBox3.Visible = False
        '
        'プリンター列挙List
        '
        Me.プリンター列挙List.FormattingEnabled = True
        Me.プリンター列挙List.ItemHeight = 12
        Me.プリンター列挙List.Location = New System.Drawing.Point(6, 598)
        Me.プリンター列挙List.Name = "プリンター列挙List"
        Me.プリンター列挙List.Size = New System.Drawing.Size(105, 16)
        Me.プリンター列挙List.TabIndex = 8
        Me.プリンター列挙List.Visible = False
        '
        '給紙SUBList
        '
        Me.給紙SUBList.FormattingEnabled = True
        Me.給紙SUBList.ItemHeight = 12
        Me.給紙SUBList.Location = New System.Drawing.Point(12, 576)
        Me.給紙SUBList.Name = "給紙SUBList"
        Me.給紙SUBList.Size = New System.Drawing.Size(105, 16)
        Me.給紙SUBList.TabIndex = 9
        Me.給紙SUBList.Visible = False
        '
        '用紙選択List
        '
        Me.用紙選択List.FormattingEnabled = True
        Me.用紙選択List.ItemHeight = 12
        Me.用紙選択List.Location = New System.Drawing.Point(133, 588)
        Me.用紙選択List.Name = "用紙選択List"
        Me.用紙選択List.Size = New System.Drawing.Size(166, 16)
        Me.用紙選択List.TabIndex = 10
        Me.用紙選択List.Visible = False
        '
        'PrintPreviewDialog1
        '
        Me.printPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.printPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.printPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.printPreviewDialog1.Enabled = True
        Me.printPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.printPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.printPreviewDialog1.Visible = False
        '
        'Buttonプレビュー
        '
        Me.Buttonプレビュー.Location = New System.Drawing.Point(285, 477)
        Me.Buttonプレビュー.Name = "Buttonプレビュー"
        Me.Buttonプレビュー.Size = New System.Drawing.Size(114, 34)
        Me.Buttonプレビュー.TabIndex = 11
        Me.Buttonプレビュー.Tag = "0"
        Me.Buttonプレビュー.Text = "壁・平面図等プレビュー"
        Me.Buttonプレビュー.UseVisualStyleBackColor = True
        '
        'Buttonプレビュー床
        '
        Me.Buttonプレビュー床.Location = New System.Drawing.Point(392, 560)
        Me.Buttonプレビュー床.Name = "Buttonプレビュー床"
        Me.Buttonプレビュー床.Size = New System.Drawing.Size(114, 22)
        Me.Buttonプレビュー床.TabIndex = 12
        Me.Buttonプレビュー床.Tag = "1"
        Me.Buttonプレビュー床.Text = "床版図プレビュー"
        Me.Buttonプレビュー床.UseVisualStyleBackColor = True
        Me.Buttonプレビュー床.Visible = False
        '
        'ButtonプレビューＡ３
        '
        Me.ButtonプレビューＡ３.Enabled = False
        Me.ButtonプレビューＡ３.Location = New System.Drawing.Point(285, 521)
        Me.ButtonプレビューＡ３.Name = "ButtonプレビューＡ３"
        Me.ButtonプレビューＡ３.Size = New System.Drawing.Size(114, 34)
        Me.ButtonプレビューＡ３.TabIndex = 13
        Me.ButtonプレビューＡ３.Tag = "2"
        Me.ButtonプレビューＡ３.Text = "平面図pdf印刷"
        Me.ButtonプレビューＡ３.UseVisualStyleBackColor = True
        '
        'ListBox4
        '
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.ItemHeight = 12
        Me.ListBox4.Location = New System.Drawing.Point(308, 566)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(72, 16)
        Me.ListBox4.TabIndex = 14
        Me.ListBox4.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Check直下率)
        Me.GroupBox6.Location = New System.Drawing.Point(285, 409)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(222, 50)
        Me.GroupBox6.TabIndex = 16
        Me.GroupBox6.TabStop = False
        '
        'Check直下率
        '
        Me.Check直下率.BackColor = System.Drawing.Color.White
        Me.Check直下率.Location = New System.Drawing.Point(14, 18)
        Me.Check直下率.Name = "Check直下率"
        Me.Check直下率.Size = New System.Drawing.Size(198, 20)
        Me.Check直下率.TabIndex = 10
        Me.Check直下率.Text = "　低減係数算定用率　計算シート"
        Me.Check直下率.UseVisualStyleBackColor = False
        '
        'insatu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(514, 616)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ButtonプレビューＡ３)
        Me.Controls.Add(Me.Buttonプレビュー床)
        Me.Controls.Add(Me.Buttonプレビュー)
        Me.Controls.Add(Me.用紙選択List)
        Me.Controls.Add(Me.給紙SUBList)
        Me.Controls.Add(Me.プリンター列挙List)
        Me.Controls.Add(Me.listBox3)
        Me.Controls.Add(Me.listBox2)
        Me.Controls.Add(Me.listBox1)
        Me.Controls.Add(Me.Buttonキャンセル)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "insatu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "図面印刷"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
