Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Versionaa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Versionaa))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Labelアプリ名 = New System.Windows.Forms.Label()
        Me.Labelバージョン = New System.Windows.Forms.Label()
        Me.LabelHASP = New System.Windows.Forms.Label()
        Me.Label仕様２ = New System.Windows.Forms.Label()
        Me.Label仕様１ = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Text請求PC = New System.Windows.Forms.TextBox()
        Me.Button登録 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text登録PC = New System.Windows.Forms.TextBox()
        Me.Button登録表示 = New System.Windows.Forms.Button()
        Me.Text登録精密 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Text請求精密 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Buttonメール添付内容作成 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button購入用2 = New System.Windows.Forms.Button()
        Me.Button請求用2 = New System.Windows.Forms.Button()
        Me.Button戻る = New System.Windows.Forms.Button()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.Button購入用1 = New System.Windows.Forms.Button()
        Me.Button請求用1 = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(53, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Labelアプリ名
        '
        Me.Labelアプリ名.BackColor = System.Drawing.Color.White
        Me.Labelアプリ名.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Labelアプリ名.Location = New System.Drawing.Point(105, 9)
        Me.Labelアプリ名.Name = "Labelアプリ名"
        Me.Labelアプリ名.Size = New System.Drawing.Size(200, 18)
        Me.Labelアプリ名.TabIndex = 1
        Me.Labelアプリ名.Text = "Label1"
        Me.Labelアプリ名.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Labelバージョン
        '
        Me.Labelバージョン.BackColor = System.Drawing.Color.White
        Me.Labelバージョン.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Labelバージョン.Location = New System.Drawing.Point(105, 33)
        Me.Labelバージョン.Name = "Labelバージョン"
        Me.Labelバージョン.Size = New System.Drawing.Size(200, 18)
        Me.Labelバージョン.TabIndex = 3
        Me.Labelバージョン.Text = "Label1"
        Me.Labelバージョン.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelHASP
        '
        Me.LabelHASP.Location = New System.Drawing.Point(7, 118)
        Me.LabelHASP.Name = "LabelHASP"
        Me.LabelHASP.Size = New System.Drawing.Size(98, 12)
        Me.LabelHASP.TabIndex = 7
        Me.LabelHASP.Text = "LabelHASP"
        Me.LabelHASP.Visible = False
        '
        'Label仕様２
        '
        Me.Label仕様２.BackColor = System.Drawing.Color.White
        Me.Label仕様２.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label仕様２.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label仕様２.Location = New System.Drawing.Point(105, 88)
        Me.Label仕様２.Name = "Label仕様２"
        Me.Label仕様２.Size = New System.Drawing.Size(200, 18)
        Me.Label仕様２.TabIndex = 9
        Me.Label仕様２.Text = "Label仕様"
        Me.Label仕様２.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label仕様１
        '
        Me.Label仕様１.AutoSize = True
        Me.Label仕様１.Location = New System.Drawing.Point(51, 91)
        Me.Label仕様１.Name = "Label仕様１"
        Me.Label仕様１.Size = New System.Drawing.Size(37, 12)
        Me.Label仕様１.TabIndex = 10
        Me.Label仕様１.Text = "仕様"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "試用版でのシステム制限事項"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(105, 190)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(190, 12)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.syvilin.com/taitei.html"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(45, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 12)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "連絡先"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Blue
        Me.TextBox1.Location = New System.Drawing.Point(105, 210)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(177, 12)
        Me.TextBox1.TabIndex = 16
        Me.TextBox1.Text = "info@syvilin.com"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "URL "
        '
        'Text請求PC
        '
        Me.Text請求PC.BackColor = System.Drawing.Color.White
        Me.Text請求PC.Location = New System.Drawing.Point(105, 115)
        Me.Text請求PC.Name = "Text請求PC"
        Me.Text請求PC.ReadOnly = True
        Me.Text請求PC.Size = New System.Drawing.Size(200, 19)
        Me.Text請求PC.TabIndex = 18
        Me.Text請求PC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text請求PC.Visible = False
        Me.Text請求PC.WordWrap = False
        '
        'Button登録
        '
        Me.Button登録.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button登録.Location = New System.Drawing.Point(103, 332)
        Me.Button登録.Name = "Button登録"
        Me.Button登録.Size = New System.Drawing.Size(200, 25)
        Me.Button登録.TabIndex = 46
        Me.Button登録.Text = "請求用CD作成"
        Me.Button登録.UseVisualStyleBackColor = True
        Me.Button登録.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 273)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 12)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "購入用登録文字列"
        Me.Label5.Visible = False
        '
        'Text登録PC
        '
        Me.Text登録PC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text登録PC.Location = New System.Drawing.Point(105, 270)
        Me.Text登録PC.Name = "Text登録PC"
        Me.Text登録PC.Size = New System.Drawing.Size(198, 19)
        Me.Text登録PC.TabIndex = 44
        Me.Text登録PC.Visible = False
        Me.Text登録PC.WordWrap = False
        '
        'Button登録表示
        '
        Me.Button登録表示.Location = New System.Drawing.Point(105, 230)
        Me.Button登録表示.Name = "Button登録表示"
        Me.Button登録表示.Size = New System.Drawing.Size(200, 25)
        Me.Button登録表示.TabIndex = 43
        Me.Button登録表示.Text = "購入用キー作成"
        Me.Button登録表示.UseVisualStyleBackColor = True
        Me.Button登録表示.Visible = False
        '
        'Text登録精密
        '
        Me.Text登録精密.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text登録精密.Location = New System.Drawing.Point(105, 297)
        Me.Text登録精密.Name = "Text登録精密"
        Me.Text登録精密.Size = New System.Drawing.Size(198, 19)
        Me.Text登録精密.TabIndex = 47
        Me.Text登録精密.Visible = False
        Me.Text登録精密.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 300)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 12)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "詳細登録文字列"
        Me.Label4.Visible = False
        '
        'Text請求精密
        '
        Me.Text請求精密.BackColor = System.Drawing.Color.White
        Me.Text請求精密.Location = New System.Drawing.Point(105, 142)
        Me.Text請求精密.Name = "Text請求精密"
        Me.Text請求精密.ReadOnly = True
        Me.Text請求精密.Size = New System.Drawing.Size(200, 19)
        Me.Text請求精密.TabIndex = 49
        Me.Text請求精密.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text請求精密.Visible = False
        Me.Text請求精密.WordWrap = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(7, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 12)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "LabelHASP"
        Me.Label6.Visible = False
        '
        'Buttonメール添付内容作成
        '
        Me.Buttonメール添付内容作成.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Buttonメール添付内容作成.Location = New System.Drawing.Point(105, 58)
        Me.Buttonメール添付内容作成.Name = "Buttonメール添付内容作成"
        Me.Buttonメール添付内容作成.Size = New System.Drawing.Size(200, 25)
        Me.Buttonメール添付内容作成.TabIndex = 51
        Me.Buttonメール添付内容作成.Text = "登録・添付内容作成"
        Me.Buttonメール添付内容作成.UseVisualStyleBackColor = True
        Me.Buttonメール添付内容作成.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(311, 107)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(370, 148)
        Me.ListBox1.TabIndex = 52
        Me.ListBox1.Visible = False
        '
        'Button購入用2
        '
        Me.Button購入用2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button購入用2.Location = New System.Drawing.Point(329, 45)
        Me.Button購入用2.Name = "Button購入用2"
        Me.Button購入用2.Size = New System.Drawing.Size(200, 25)
        Me.Button購入用2.TabIndex = 59
        Me.Button購入用2.Text = "購入用情報"
        Me.Button購入用2.UseVisualStyleBackColor = True
        Me.Button購入用2.Visible = False
        '
        'Button請求用2
        '
        Me.Button請求用2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button請求用2.Location = New System.Drawing.Point(535, 45)
        Me.Button請求用2.Name = "Button請求用2"
        Me.Button請求用2.Size = New System.Drawing.Size(109, 25)
        Me.Button請求用2.TabIndex = 58
        Me.Button請求用2.Text = "請求用情報"
        Me.Button請求用2.UseVisualStyleBackColor = True
        Me.Button請求用2.Visible = False
        '
        'Button戻る
        '
        Me.Button戻る.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button戻る.Location = New System.Drawing.Point(535, 76)
        Me.Button戻る.Name = "Button戻る"
        Me.Button戻る.Size = New System.Drawing.Size(109, 25)
        Me.Button戻る.TabIndex = 57
        Me.Button戻る.Text = "戻る"
        Me.Button戻る.UseVisualStyleBackColor = True
        Me.Button戻る.Visible = False
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonCopy.Location = New System.Drawing.Point(329, 76)
        Me.ButtonCopy.Name = "ButtonCopy"
        Me.ButtonCopy.Size = New System.Drawing.Size(200, 25)
        Me.ButtonCopy.TabIndex = 56
        Me.ButtonCopy.Text = "クリップボードコピー"
        Me.ButtonCopy.UseVisualStyleBackColor = True
        Me.ButtonCopy.Visible = False
        '
        'Button購入用1
        '
        Me.Button購入用1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button購入用1.Location = New System.Drawing.Point(329, 14)
        Me.Button購入用1.Name = "Button購入用1"
        Me.Button購入用1.Size = New System.Drawing.Size(200, 25)
        Me.Button購入用1.TabIndex = 61
        Me.Button購入用1.Text = "購入用情報"
        Me.Button購入用1.UseVisualStyleBackColor = True
        Me.Button購入用1.Visible = False
        '
        'Button請求用1
        '
        Me.Button請求用1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button請求用1.Location = New System.Drawing.Point(535, 14)
        Me.Button請求用1.Name = "Button請求用1"
        Me.Button請求用1.Size = New System.Drawing.Size(109, 25)
        Me.Button請求用1.TabIndex = 60
        Me.Button請求用1.Text = "請求用情報"
        Me.Button請求用1.UseVisualStyleBackColor = True
        Me.Button請求用1.Visible = False
        '
        'Versionaa
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(694, 376)
        Me.Controls.Add(Me.Button購入用1)
        Me.Controls.Add(Me.Button請求用1)
        Me.Controls.Add(Me.Button購入用2)
        Me.Controls.Add(Me.Button請求用2)
        Me.Controls.Add(Me.Button戻る)
        Me.Controls.Add(Me.ButtonCopy)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Buttonメール添付内容作成)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Text請求精密)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Text登録精密)
        Me.Controls.Add(Me.Button登録)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Text登録PC)
        Me.Controls.Add(Me.Button登録表示)
        Me.Controls.Add(Me.Text請求PC)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label仕様１)
        Me.Controls.Add(Me.Label仕様２)
        Me.Controls.Add(Me.LabelHASP)
        Me.Controls.Add(Me.Labelバージョン)
        Me.Controls.Add(Me.Labelアプリ名)
        Me.Controls.Add(Me.PictureBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Versionaa"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "　　　　　　　彩度編集バージョン　　　　　　　　"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Labelアプリ名 As System.Windows.Forms.Label
    Friend WithEvents Labelバージョン As System.Windows.Forms.Label
    Friend WithEvents LabelHASP As System.Windows.Forms.Label
    Friend WithEvents Label仕様２ As System.Windows.Forms.Label
    Friend WithEvents Label仕様１ As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Text請求PC As System.Windows.Forms.TextBox
    Friend WithEvents Button登録 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Text登録PC As System.Windows.Forms.TextBox
    Friend WithEvents Button登録表示 As System.Windows.Forms.Button
    Friend WithEvents Text登録精密 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Text請求精密 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Buttonメール添付内容作成 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button購入用2 As System.Windows.Forms.Button
    Friend WithEvents Button請求用2 As System.Windows.Forms.Button
    Friend WithEvents Button戻る As System.Windows.Forms.Button
    Friend WithEvents ButtonCopy As System.Windows.Forms.Button
    Friend WithEvents Button購入用1 As System.Windows.Forms.Button
    Friend WithEvents Button請求用1 As System.Windows.Forms.Button
End Class
End Namespace
