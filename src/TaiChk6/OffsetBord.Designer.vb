Imports StructuralCalc

Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OffsetBord
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OffsetBord))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Text平行距離 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button平行キャンセル = New System.Windows.Forms.Button()
        Me.ParallelOkButton = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Radio移動 = New System.Windows.Forms.RadioButton()
        Me.Radio複写 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button火打キャンセル = New System.Windows.Forms.Button()
        Me.DiagonalOkButton = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Radio火打左下 = New System.Windows.Forms.RadioButton()
        Me.Radio火打右下 = New System.Windows.Forms.RadioButton()
        Me.Radio火打右上 = New System.Windows.Forms.RadioButton()
        Me.Radio火打左上 = New System.Windows.Forms.RadioButton()
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OvalShape3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LineShape7 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape6 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DiagonalYBox = New System.Windows.Forms.TextBox()
        Me.DiagonalXBox = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Damper1LeftRadio = New System.Windows.Forms.RadioButton()
        Me.Damper1BottomRadio = New System.Windows.Forms.RadioButton()
        Me.Damper1TopRadio = New System.Windows.Forms.RadioButton()
        Me.Damper1RightRadio = New System.Windows.Forms.RadioButton()
        Me.Damper2LeftRadio = New System.Windows.Forms.RadioButton()
        Me.Damper2BottomRadio = New System.Windows.Forms.RadioButton()
        Me.Damper2TopRadio = New System.Windows.Forms.RadioButton()
        Me.Damper2RightRadio = New System.Windows.Forms.RadioButton()
        Me.Button制震キャンセル = New System.Windows.Forms.Button()
        Me.DamperOkButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.OvalShape1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.OvalShape2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Text平行距離)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button平行キャンセル)
        Me.GroupBox1.Controls.Add(Me.ParallelOkButton)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(47, 172)
        Me.GroupBox1.Name = Messages.qht()
        Me.GroupBox1.Size = New System.Drawing.Size(193, 95)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, Messages.njq())
        Me.GroupBox1.Visible = False
        '
        'Text平行距離
        '
        Me.Text平行距離.Location = New System.Drawing.Point(83, 70)
        Me.Text平行距離.Name = Messages.njr()
        Me.Text平行距離.Size = New System.Drawing.Size(97, 19)
        Me.Text平行距離.TabIndex = 2
        Me.Text平行距離.Tag = Messages.hnq()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 73)
        Me.Label1.Name = Messages.Ж()
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = Messages.njs()
        '
        'Button平行キャンセル
        '
        Me.Button平行キャンセル.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button平行キャンセル.Location = New System.Drawing.Point(103, 30)
        Me.Button平行キャンセル.Name = Messages.njt()
        Me.Button平行キャンセル.Size = New System.Drawing.Size(77, 22)
        Me.Button平行キャンセル.TabIndex = 4
        Me.Button平行キャンセル.Tag = Messages.hnq()
        Me.Button平行キャンセル.Text = Messages.lil()
        Me.ToolTip1.SetToolTip(Me.Button平行キャンセル, Messages.njq())
        Me.Button平行キャンセル.UseVisualStyleBackColor = True
        '
        'ParallelOkButton
        '
        Me.ParallelOkButton.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ParallelOkButton.Location = New System.Drawing.Point(103, 15)
        Me.ParallelOkButton.Name = Messages.nju()
        Me.ParallelOkButton.Size = New System.Drawing.Size(77, 22)
        Me.ParallelOkButton.TabIndex = 3
        Me.ParallelOkButton.Tag = Messages.П()
        Me.ParallelOkButton.Text = Messages.kvy()
        Me.ParallelOkButton.UseVisualStyleBackColor = True
        Me.ParallelOkButton.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.Radio移動)
        Me.GroupBox4.Controls.Add(Me.Radio複写)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox4.Name = Messages.И()
        Me.GroupBox4.Size = New System.Drawing.Size(91, 57)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'Radio移動
        '
        Me.Radio移動.AutoSize = True
        Me.Radio移動.BackColor = System.Drawing.SystemColors.Control
        Me.Radio移動.Location = New System.Drawing.Point(20, 34)
        Me.Radio移動.Name = Messages.njv()
        Me.Radio移動.Size = New System.Drawing.Size(47, 16)
        Me.Radio移動.TabIndex = 1
        Me.Radio移動.TabStop = True
        Me.Radio移動.Tag = Messages.hnq()
        Me.Radio移動.Text = Messages.njw()
        Me.Radio移動.UseVisualStyleBackColor = False
        '
        'Radio複写
        '
        Me.Radio複写.AutoSize = True
        Me.Radio複写.BackColor = System.Drawing.SystemColors.Control
        Me.Radio複写.Location = New System.Drawing.Point(20, 12)
        Me.Radio複写.Name = Messages.njx()
        Me.Radio複写.Size = New System.Drawing.Size(47, 16)
        Me.Radio複写.TabIndex = 0
        Me.Radio複写.TabStop = True
        Me.Radio複写.Tag = Messages.П()
        Me.Radio複写.Text = Messages.njy()
        Me.Radio複写.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.Button火打キャンセル)
        Me.GroupBox2.Controls.Add(Me.DiagonalOkButton)
        Me.GroupBox2.Controls.Add(Me.Panel3)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox2.Name = Messages.Ф()
        Me.GroupBox2.Size = New System.Drawing.Size(193, 166)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, Messages.njz())
        Me.GroupBox2.Visible = False
        '
        'Button火打キャンセル
        '
        Me.Button火打キャンセル.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button火打キャンセル.Location = New System.Drawing.Point(57, 130)
        Me.Button火打キャンセル.Name = Messages.nka()
        Me.Button火打キャンセル.Size = New System.Drawing.Size(77, 22)
        Me.Button火打キャンセル.TabIndex = 34
        Me.Button火打キャンセル.Tag = Messages.hnq()
        Me.Button火打キャンセル.Text = Messages.lil()
        Me.ToolTip1.SetToolTip(Me.Button火打キャンセル, Messages.njz())
        Me.Button火打キャンセル.UseVisualStyleBackColor = True
        '
        'DiagonalOkButton
        '
        Me.DiagonalOkButton.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DiagonalOkButton.Location = New System.Drawing.Point(16, 130)
        Me.DiagonalOkButton.Name = Messages.nkb()
        Me.DiagonalOkButton.Size = New System.Drawing.Size(77, 22)
        Me.DiagonalOkButton.TabIndex = 33
        Me.DiagonalOkButton.Tag = Messages.П()
        Me.DiagonalOkButton.Text = Messages.kvy()
        Me.DiagonalOkButton.UseVisualStyleBackColor = True
        Me.DiagonalOkButton.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.Radio火打左下)
        Me.Panel3.Controls.Add(Me.Radio火打右下)
        Me.Panel3.Controls.Add(Me.Radio火打右上)
        Me.Panel3.Controls.Add(Me.Radio火打左上)
        Me.Panel3.Controls.Add(Me.ShapeContainer4)
        Me.Panel3.Location = New System.Drawing.Point(6, 13)
        Me.Panel3.Name = Messages.mjg()
        Me.Panel3.Size = New System.Drawing.Size(70, 70)
        Me.Panel3.TabIndex = 4
        '
        'Radio火打左下
        '
        Me.Radio火打左下.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio火打左下.BackColor = System.Drawing.Color.Lime
        Me.Radio火打左下.Image = CType(resources.GetObject(Messages.nkc()), System.Drawing.Image)
        Me.Radio火打左下.Location = New System.Drawing.Point(8, 38)
        Me.Radio火打左下.Name = Messages.nkd()
        Me.Radio火打左下.Size = New System.Drawing.Size(24, 24)
        Me.Radio火打左下.TabIndex = 30
        Me.Radio火打左下.TabStop = True
        Me.Radio火打左下.Tag = Messages.hno()
        Me.Radio火打左下.UseVisualStyleBackColor = False
        '
        'Radio火打右下
        '
        Me.Radio火打右下.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio火打右下.BackColor = System.Drawing.Color.Lime
        Me.Radio火打右下.Image = CType(resources.GetObject(Messages.nke()), System.Drawing.Image)
        Me.Radio火打右下.Location = New System.Drawing.Point(38, 38)
        Me.Radio火打右下.Name = Messages.nkf()
        Me.Radio火打右下.Size = New System.Drawing.Size(24, 24)
        Me.Radio火打右下.TabIndex = 29
        Me.Radio火打右下.TabStop = True
        Me.Radio火打右下.Tag = Messages.hnq()
        Me.Radio火打右下.UseVisualStyleBackColor = False
        '
        'Radio火打右上
        '
        Me.Radio火打右上.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio火打右上.BackColor = System.Drawing.Color.Lime
        Me.Radio火打右上.Image = CType(resources.GetObject(Messages.nkg()), System.Drawing.Image)
        Me.Radio火打右上.Location = New System.Drawing.Point(38, 8)
        Me.Radio火打右上.Name = Messages.nkh()
        Me.Radio火打右上.Size = New System.Drawing.Size(24, 24)
        Me.Radio火打右上.TabIndex = 28
        Me.Radio火打右上.TabStop = True
        Me.Radio火打右上.Tag = Messages.П()
        Me.Radio火打右上.UseVisualStyleBackColor = False
        '
        'Radio火打左上
        '
        Me.Radio火打左上.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio火打左上.BackColor = System.Drawing.Color.Lime
        Me.Radio火打左上.Image = CType(resources.GetObject(Messages.nki()), System.Drawing.Image)
        Me.Radio火打左上.Location = New System.Drawing.Point(8, 8)
        Me.Radio火打左上.Name = Messages.nkj()
        Me.Radio火打左上.Size = New System.Drawing.Size(24, 24)
        Me.Radio火打左上.TabIndex = 27
        Me.Radio火打左上.TabStop = True
        Me.Radio火打左上.Tag = Messages.hnl()
        Me.Radio火打左上.UseVisualStyleBackColor = False
        '
        'ShapeContainer4
        '
        Me.ShapeContainer4.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer4.Name = Messages.mmy()
        Me.ShapeContainer4.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OvalShape3, Me.LineShape7, Me.LineShape6})
        Me.ShapeContainer4.Size = New System.Drawing.Size(70, 70)
        Me.ShapeContainer4.TabIndex = 0
        Me.ShapeContainer4.TabStop = False
        '
        'OvalShape3
        '
        Me.OvalShape3.BackColor = System.Drawing.Color.Red
        Me.OvalShape3.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OvalShape3.BorderColor = System.Drawing.Color.Red
        Me.OvalShape3.Location = New System.Drawing.Point(31, 31)
        Me.OvalShape3.Name = Messages.nkk()
        Me.OvalShape3.Size = New System.Drawing.Size(8, 8)
        '
        'LineShape7
        '
        Me.LineShape7.Name = Messages.mcp()
        Me.LineShape7.X1 = 35
        Me.LineShape7.X2 = 35
        Me.LineShape7.Y1 = 0
        Me.LineShape7.Y2 = 70
        '
        'LineShape6
        '
        Me.LineShape6.Name = Messages.mcq()
        Me.LineShape6.X1 = 0
        Me.LineShape6.X2 = 70
        Me.LineShape6.Y1 = 35
        Me.LineShape6.Y2 = 35
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.DiagonalYBox)
        Me.GroupBox5.Controls.Add(Me.DiagonalXBox)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(82, 10)
        Me.GroupBox5.Name = Messages.Д()
        Me.GroupBox5.Size = New System.Drawing.Size(105, 73)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = Messages.nkl()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 43)
        Me.Label5.Name = Messages.Ρ()
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = Messages.nkm()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 19)
        Me.Label4.Name = Messages.Ы()
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = Messages.nkn()
        '
        'DiagonalYBox
        '
        Me.DiagonalYBox.Location = New System.Drawing.Point(48, 40)
        Me.DiagonalYBox.Name = Messages.nko()
        Me.DiagonalYBox.Size = New System.Drawing.Size(51, 19)
        Me.DiagonalYBox.TabIndex = 4
        Me.DiagonalYBox.Tag = Messages.hnl()
        '
        'DiagonalXBox
        '
        Me.DiagonalXBox.Location = New System.Drawing.Point(48, 16)
        Me.DiagonalXBox.Name = Messages.nkp()
        Me.DiagonalXBox.Size = New System.Drawing.Size(51, 19)
        Me.DiagonalXBox.TabIndex = 3
        Me.DiagonalXBox.Tag = Messages.hno()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.Damper1LeftRadio)
        Me.GroupBox3.Controls.Add(Me.Damper1BottomRadio)
        Me.GroupBox3.Controls.Add(Me.Damper1TopRadio)
        Me.GroupBox3.Controls.Add(Me.Damper1RightRadio)
        Me.GroupBox3.Controls.Add(Me.Damper2LeftRadio)
        Me.GroupBox3.Controls.Add(Me.Damper2BottomRadio)
        Me.GroupBox3.Controls.Add(Me.Damper2TopRadio)
        Me.GroupBox3.Controls.Add(Me.Damper2RightRadio)
        Me.GroupBox3.Controls.Add(Me.Button制震キャンセル)
        Me.GroupBox3.Controls.Add(Me.DamperOkButton)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer3)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(260, 86)
        Me.GroupBox3.Name = Messages.Р()
        Me.GroupBox3.Size = New System.Drawing.Size(251, 166)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, Messages.njz())
        Me.GroupBox3.Visible = False
        '
        'Damper1LeftRadio
        '
        Me.Damper1LeftRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper1LeftRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper1LeftRadio.Image = CType(resources.GetObject(Messages.nkq()), System.Drawing.Image)
        Me.Damper1LeftRadio.Location = New System.Drawing.Point(36, 60)
        Me.Damper1LeftRadio.Name = Messages.nkr()
        Me.Damper1LeftRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper1LeftRadio.TabIndex = 29
        Me.Damper1LeftRadio.TabStop = True
        Me.Damper1LeftRadio.Tag = Messages.hnl()
        Me.Damper1LeftRadio.UseVisualStyleBackColor = False
        '
        'Damper1BottomRadio
        '
        Me.Damper1BottomRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper1BottomRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper1BottomRadio.Image = CType(resources.GetObject(Messages.nks()), System.Drawing.Image)
        Me.Damper1BottomRadio.Location = New System.Drawing.Point(59, 84)
        Me.Damper1BottomRadio.Name = Messages.nkt()
        Me.Damper1BottomRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper1BottomRadio.TabIndex = 28
        Me.Damper1BottomRadio.TabStop = True
        Me.Damper1BottomRadio.Tag = Messages.hno()
        Me.Damper1BottomRadio.UseVisualStyleBackColor = False
        '
        'Damper1TopRadio
        '
        Me.Damper1TopRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper1TopRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper1TopRadio.Image = CType(resources.GetObject(Messages.nku()), System.Drawing.Image)
        Me.Damper1TopRadio.Location = New System.Drawing.Point(59, 38)
        Me.Damper1TopRadio.Name = Messages.nkv()
        Me.Damper1TopRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper1TopRadio.TabIndex = 26
        Me.Damper1TopRadio.TabStop = True
        Me.Damper1TopRadio.Tag = Messages.П()
        Me.Damper1TopRadio.UseVisualStyleBackColor = False
        '
        'Damper1RightRadio
        '
        Me.Damper1RightRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper1RightRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper1RightRadio.Image = CType(resources.GetObject(Messages.nkw()), System.Drawing.Image)
        Me.Damper1RightRadio.Location = New System.Drawing.Point(82, 60)
        Me.Damper1RightRadio.Name = Messages.nkx()
        Me.Damper1RightRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper1RightRadio.TabIndex = 27
        Me.Damper1RightRadio.TabStop = True
        Me.Damper1RightRadio.Tag = Messages.hnq()
        Me.Damper1RightRadio.UseVisualStyleBackColor = False
        '
        'Damper2LeftRadio
        '
        Me.Damper2LeftRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper2LeftRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper2LeftRadio.Image = CType(resources.GetObject(Messages.nky()), System.Drawing.Image)
        Me.Damper2LeftRadio.Location = New System.Drawing.Point(152, 60)
        Me.Damper2LeftRadio.Name = Messages.nkz()
        Me.Damper2LeftRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper2LeftRadio.TabIndex = 29
        Me.Damper2LeftRadio.TabStop = True
        Me.Damper2LeftRadio.Tag = Messages.μ()
        Me.Damper2LeftRadio.UseVisualStyleBackColor = False
        '
        'Damper2BottomRadio
        '
        Me.Damper2BottomRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper2BottomRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper2BottomRadio.Image = CType(resources.GetObject(Messages.nla()), System.Drawing.Image)
        Me.Damper2BottomRadio.Location = New System.Drawing.Point(175, 84)
        Me.Damper2BottomRadio.Name = Messages.nlb()
        Me.Damper2BottomRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper2BottomRadio.TabIndex = 28
        Me.Damper2BottomRadio.TabStop = True
        Me.Damper2BottomRadio.Tag = Messages.Ϋ()
        Me.Damper2BottomRadio.UseVisualStyleBackColor = False
        '
        'Damper2TopRadio
        '
        Me.Damper2TopRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper2TopRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper2TopRadio.Image = CType(resources.GetObject(Messages.nlc()), System.Drawing.Image)
        Me.Damper2TopRadio.Location = New System.Drawing.Point(175, 38)
        Me.Damper2TopRadio.Name = Messages.nld()
        Me.Damper2TopRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper2TopRadio.TabIndex = 26
        Me.Damper2TopRadio.TabStop = True
        Me.Damper2TopRadio.Tag = Messages.ª()
        Me.Damper2TopRadio.UseVisualStyleBackColor = False
        '
        'Damper2RightRadio
        '
        Me.Damper2RightRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.Damper2RightRadio.BackColor = System.Drawing.Color.Lime
        Me.Damper2RightRadio.Image = CType(resources.GetObject(Messages.qjj()), System.Drawing.Image)
        Me.Damper2RightRadio.Location = New System.Drawing.Point(198, 60)
        Me.Damper2RightRadio.Name = Messages.nle()
        Me.Damper2RightRadio.Size = New System.Drawing.Size(24, 24)
        Me.Damper2RightRadio.TabIndex = 27
        Me.Damper2RightRadio.TabStop = True
        Me.Damper2RightRadio.Tag = Messages.hng()
        Me.Damper2RightRadio.UseVisualStyleBackColor = False
        '
        'Button制震キャンセル
        '
        Me.Button制震キャンセル.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button制震キャンセル.Location = New System.Drawing.Point(168, 138)
        Me.Button制震キャンセル.Name = Messages.nlf()
        Me.Button制震キャンセル.Size = New System.Drawing.Size(77, 22)
        Me.Button制震キャンセル.TabIndex = 33
        Me.Button制震キャンセル.Tag = Messages.hnq()
        Me.Button制震キャンセル.Text = Messages.lil()
        Me.ToolTip1.SetToolTip(Me.Button制震キャンセル, Messages.njz())
        Me.Button制震キャンセル.UseVisualStyleBackColor = True
        '
        'DamperOkButton
        '
        Me.DamperOkButton.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DamperOkButton.Location = New System.Drawing.Point(-42, 15)
        Me.DamperOkButton.Name = Messages.nlg()
        Me.DamperOkButton.Size = New System.Drawing.Size(77, 22)
        Me.DamperOkButton.TabIndex = 32
        Me.DamperOkButton.Tag = Messages.П()
        Me.DamperOkButton.Text = Messages.kvy()
        Me.DamperOkButton.UseVisualStyleBackColor = True
        Me.DamperOkButton.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(142, 9)
        Me.Label3.Name = Messages.Э()
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = Messages.nlh()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 9)
        Me.Label2.Name = Messages.В()
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = Messages.nli()
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = Messages.mik()
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OvalShape1, Me.LineShape2, Me.LineShape1, Me.OvalShape2, Me.LineShape3, Me.LineShape4, Me.LineShape5})
        Me.ShapeContainer3.Size = New System.Drawing.Size(245, 148)
        Me.ShapeContainer3.TabIndex = 29
        Me.ShapeContainer3.TabStop = False
        '
        'OvalShape1
        '
        Me.OvalShape1.BackColor = System.Drawing.Color.Red
        Me.OvalShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OvalShape1.BorderColor = System.Drawing.Color.Red
        Me.OvalShape1.FillColor = System.Drawing.Color.Red
        Me.OvalShape1.FillGradientColor = System.Drawing.Color.Red
        Me.OvalShape1.Location = New System.Drawing.Point(63, 53)
        Me.OvalShape1.Name = Messages.nlj()
        Me.OvalShape1.Size = New System.Drawing.Size(8, 8)
        '
        'LineShape2
        '
        Me.LineShape2.Name = Messages.mcu()
        Me.LineShape2.X1 = 67
        Me.LineShape2.X2 = 67
        Me.LineShape2.Y1 = 11
        Me.LineShape2.Y2 = 104
        '
        'LineShape1
        '
        Me.LineShape1.Name = Messages.mcv()
        Me.LineShape1.X1 = 21
        Me.LineShape1.X2 = 114
        Me.LineShape1.Y1 = 57
        Me.LineShape1.Y2 = 57
        '
        'OvalShape2
        '
        Me.OvalShape2.BackColor = System.Drawing.Color.Red
        Me.OvalShape2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.OvalShape2.BorderColor = System.Drawing.Color.Red
        Me.OvalShape2.FillColor = System.Drawing.Color.Red
        Me.OvalShape2.FillGradientColor = System.Drawing.Color.Red
        Me.OvalShape2.Location = New System.Drawing.Point(179, 53)
        Me.OvalShape2.Name = Messages.nlj()
        Me.OvalShape2.Size = New System.Drawing.Size(8, 8)
        '
        'LineShape3
        '
        Me.LineShape3.Name = Messages.mcu()
        Me.LineShape3.X1 = 183
        Me.LineShape3.X2 = 183
        Me.LineShape3.Y1 = 11
        Me.LineShape3.Y2 = 104
        '
        'LineShape4
        '
        Me.LineShape4.Name = Messages.mcv()
        Me.LineShape4.X1 = 137
        Me.LineShape4.X2 = 230
        Me.LineShape4.Y1 = 57
        Me.LineShape4.Y2 = 57
        '
        'LineShape5
        '
        Me.LineShape5.Name = Messages.mcr()
        Me.LineShape5.X1 = 125
        Me.LineShape5.X2 = 125
        Me.LineShape5.Y1 = 0
        Me.LineShape5.Y2 = 110
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(6, 130)
        Me.Panel1.Name = Messages.lay()
        Me.Panel1.Size = New System.Drawing.Size(162, 29)
        Me.Panel1.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.Panel1, Messages.njz())
        '
        'OffsetBord
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(594, 316)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font(Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Messages.nlk()
        Me.ShowInTaskbar = False
        Me.Text = Messages.njn()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ParallelOkButton As System.Windows.Forms.Button
    Friend WithEvents Text平行距離 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio移動 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio複写 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button平行キャンセル As System.Windows.Forms.Button
    Friend WithEvents Button制震キャンセル As System.Windows.Forms.Button
    Friend WithEvents DamperOkButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Damper2LeftRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper2BottomRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper2RightRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper2TopRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OvalShape2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Damper1LeftRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper1BottomRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper1RightRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Damper1TopRadio As System.Windows.Forms.RadioButton
    Friend WithEvents OvalShape1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Radio火打左下 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio火打右下 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio火打右上 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio火打左上 As System.Windows.Forms.RadioButton
    Friend WithEvents ShapeContainer4 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents OvalShape3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents LineShape7 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape6 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DiagonalYBox As System.Windows.Forms.TextBox
    Friend WithEvents DiagonalXBox As System.Windows.Forms.TextBox
    Friend WithEvents Button火打キャンセル As System.Windows.Forms.Button
    Friend WithEvents DiagonalOkButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
End Namespace
