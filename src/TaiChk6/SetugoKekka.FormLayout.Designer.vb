Namespace TaiChk6
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    Private _tempFolder As String = System.IO.Path.GetTempPath()
    Private _retryCount As Integer
    Private _pendingData As Object
    Private _isBusy As Boolean
    Private _isLoaded As Boolean
    Private _isDirty As Boolean
    Private _selectedIndex As Integer
    Private _rowCount As Integer
    Private _pageNumber As Integer
    Private _isChecked As Boolean
    Private _cachedImage As Object
    Private _cachedData As Object
    Private _resultItems As Object
    Private _totalPages As Integer
    Private _lastValue As Object
    Private _savedState As Object
    Private _filterValue As Object
    Private _sourceData As Object

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so nothing may touch the
    ''' controls before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container also disposes ToolTip1, which was created with it. The
                ' other controls are released through the form's Controls collection.
                _components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is always disposed, even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private _components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetugoKekka))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Radio３階 = New System.Windows.Forms.RadioButton()
        Me.Radio２階 = New System.Windows.Forms.RadioButton()
        Me.Radio１階 = New System.Windows.Forms.RadioButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Button次頁 = New System.Windows.Forms.Button()
        Me.Button前頁 = New System.Windows.Forms.Button()
        Me.Check接合 = New System.Windows.Forms.CheckBox()
        Me.Button２階からの補正 = New System.Windows.Forms.Button()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = StructuralCalc.Messages.lay()
        Me.Panel1.Size = New System.Drawing.Size(460, 326)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = StructuralCalc.Messages.ltm()
        Me.PictureBox1.Size = New System.Drawing.Size(222, 143)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox16
        '
        Me.GroupBox16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox16.Controls.Add(Me.Radio３階)
        Me.GroupBox16.Controls.Add(Me.Radio２階)
        Me.GroupBox16.Controls.Add(Me.Radio１階)
        Me.GroupBox16.ForeColor = System.Drawing.Color.Black
        Me.GroupBox16.Location = New System.Drawing.Point(468, 0)
        Me.GroupBox16.Name = StructuralCalc.Messages.hom()
        Me.GroupBox16.Size = New System.Drawing.Size(27, 82)
        Me.GroupBox16.TabIndex = 11
        Me.GroupBox16.TabStop = False
        '
        'Radio３階
        '
        Me.Radio３階.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio３階.BackColor = System.Drawing.Color.Lime
        Me.Radio３階.Image = CType(resources.GetObject(StructuralCalc.Messages.lxe()), System.Drawing.Image)
        Me.Radio３階.Location = New System.Drawing.Point(2, 55)
        Me.Radio３階.Name = StructuralCalc.Messages.lxf()
        Me.Radio３階.Size = New System.Drawing.Size(24, 24)
        Me.Radio３階.TabIndex = 70
        Me.Radio３階.TabStop = True
        Me.Radio３階.Tag = StructuralCalc.Messages.hno()
        Me.ToolTip1.SetToolTip(Me.Radio３階, StructuralCalc.Messages.hqc())
        Me.Radio３階.UseVisualStyleBackColor = False
        '
        'Radio２階
        '
        Me.Radio２階.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio２階.BackColor = System.Drawing.Color.Lime
        Me.Radio２階.Image = CType(resources.GetObject(StructuralCalc.Messages.lxg()), System.Drawing.Image)
        Me.Radio２階.Location = New System.Drawing.Point(2, 32)
        Me.Radio２階.Name = StructuralCalc.Messages.lxh()
        Me.Radio２階.Size = New System.Drawing.Size(24, 24)
        Me.Radio２階.TabIndex = 69
        Me.Radio２階.TabStop = True
        Me.Radio２階.Tag = StructuralCalc.Messages.hnq()
        Me.ToolTip1.SetToolTip(Me.Radio２階, StructuralCalc.Messages.hqa())
        Me.Radio２階.UseVisualStyleBackColor = False
        '
        'Radio１階
        '
        Me.Radio１階.Appearance = System.Windows.Forms.Appearance.Button
        Me.Radio１階.BackColor = System.Drawing.Color.Lime
        Me.Radio１階.Image = CType(resources.GetObject(StructuralCalc.Messages.lxi()), System.Drawing.Image)
        Me.Radio１階.Location = New System.Drawing.Point(2, 9)
        Me.Radio１階.Name = StructuralCalc.Messages.lxj()
        Me.Radio１階.Size = New System.Drawing.Size(24, 24)
        Me.Radio１階.TabIndex = 68
        Me.Radio１階.TabStop = True
        Me.Radio１階.Tag = StructuralCalc.Messages.П()
        Me.ToolTip1.SetToolTip(Me.Radio１階, StructuralCalc.Messages.hpy())
        Me.Radio１階.UseVisualStyleBackColor = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(472, 170)
        Me.ListBox1.Name = StructuralCalc.Messages.kty()
        Me.ListBox1.Size = New System.Drawing.Size(57, 16)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 13
        Me.ListBox1.Visible = False
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(472, 192)
        Me.ListBox2.Name = StructuralCalc.Messages.ktz()
        Me.ListBox2.Size = New System.Drawing.Size(57, 16)
        Me.ListBox2.Sorted = True
        Me.ListBox2.TabIndex = 14
        Me.ListBox2.Visible = False
        '
        'ListBox3
        '
        Me.ListBox3.FormattingEnabled = True
        Me.ListBox3.ItemHeight = 12
        Me.ListBox3.Location = New System.Drawing.Point(470, 219)
        Me.ListBox3.Name = StructuralCalc.Messages.kua()
        Me.ListBox3.Size = New System.Drawing.Size(57, 16)
        Me.ListBox3.Sorted = True
        Me.ListBox3.TabIndex = 15
        Me.ListBox3.Visible = False
        '
        'Button次頁
        '
        Me.Button次頁.Image = CType(resources.GetObject(StructuralCalc.Messages.lxk()), System.Drawing.Image)
        Me.Button次頁.Location = New System.Drawing.Point(2, 32)
        Me.Button次頁.Name = StructuralCalc.Messages.lxl()
        Me.Button次頁.Size = New System.Drawing.Size(24, 24)
        Me.Button次頁.TabIndex = 1
        Me.Button次頁.Tag = ""
        Me.ToolTip1.SetToolTip(Me.Button次頁, StructuralCalc.Messages.lxm())
        Me.Button次頁.UseVisualStyleBackColor = True
        '
        'Button前頁
        '
        Me.Button前頁.Image = CType(resources.GetObject(StructuralCalc.Messages.lxn()), System.Drawing.Image)
        Me.Button前頁.Location = New System.Drawing.Point(2, 9)
        Me.Button前頁.Name = StructuralCalc.Messages.lxo()
        Me.Button前頁.Size = New System.Drawing.Size(24, 24)
        Me.Button前頁.TabIndex = 0
        Me.Button前頁.Tag = ""
        Me.ToolTip1.SetToolTip(Me.Button前頁, StructuralCalc.Messages.lxp())
        Me.Button前頁.UseVisualStyleBackColor = True
        '
        'Check接合
        '
        Me.Check接合.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Check接合.Appearance = System.Windows.Forms.Appearance.Button
        Me.Check接合.BackColor = System.Drawing.SystemColors.Control
        Me.Check接合.ForeColor = System.Drawing.Color.Black
        Me.Check接合.Location = New System.Drawing.Point(470, 140)
        Me.Check接合.Name = StructuralCalc.Messages.kru()
        Me.Check接合.Size = New System.Drawing.Size(27, 50)
        Me.Check接合.TabIndex = 18
        Me.Check接合.Text = StructuralCalc.Messages.isx()
        Me.Check接合.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Check接合, StructuralCalc.Messages.krw())
        Me.Check接合.UseVisualStyleBackColor = False
        Me.Check接合.Visible = False
        '
        'Button２階からの補正
        '
        Me.Button２階からの補正.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button２階からの補正.Location = New System.Drawing.Point(470, 196)
        Me.Button２階からの補正.Name = StructuralCalc.Messages.lxq()
        Me.Button２階からの補正.Size = New System.Drawing.Size(27, 100)
        Me.Button２階からの補正.TabIndex = 19
        Me.Button２階からの補正.Text = StructuralCalc.Messages.lxr()
        Me.ToolTip1.SetToolTip(Me.Button２階からの補正, StructuralCalc.Messages.lxs())
        Me.Button２階からの補正.UseVisualStyleBackColor = True
        Me.Button２階からの補正.Visible = False
        '
        'ListBox4
        '
        Me.ListBox4.FormattingEnabled = True
        Me.ListBox4.ItemHeight = 12
        Me.ListBox4.Location = New System.Drawing.Point(472, 241)
        Me.ListBox4.Name = StructuralCalc.Messages.kum()
        Me.ListBox4.Size = New System.Drawing.Size(57, 16)
        Me.ListBox4.TabIndex = 16
        Me.ListBox4.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button次頁)
        Me.GroupBox1.Controls.Add(Me.Button前頁)
        Me.GroupBox1.Location = New System.Drawing.Point(468, 78)
        Me.GroupBox1.Name = StructuralCalc.Messages.qht()
        Me.GroupBox1.Size = New System.Drawing.Size(27, 58)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'SetugoKekka
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(500, 339)
        Me.Controls.Add(Me.Button２階からの補正)
        Me.Controls.Add(Me.Check接合)
        Me.Controls.Add(Me.ListBox4)
        Me.Controls.Add(Me.ListBox3)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.GroupBox16)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font(StructuralCalc.Messages.ә(), 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject(StructuralCalc.Messages.kup()), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = StructuralCalc.Messages.lxt()
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = StructuralCalc.Messages.lxu()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio２階 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio１階 As System.Windows.Forms.RadioButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Unlike ListBox1 to ListBox3, this list is not sorted, so its items keep the order they were
    ''' added in.
    ''' </summary>
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents Radio３階 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button次頁 As System.Windows.Forms.Button
    Friend WithEvents Button前頁 As System.Windows.Forms.Button
    Friend WithEvents Check接合 As System.Windows.Forms.CheckBox
    Friend WithEvents Button２階からの補正 As System.Windows.Forms.Button
End Class
End Namespace
