Namespace TaiChk6
Partial Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.Text調査申込名称 = New System.Windows.Forms.TextBox()
        Me.Text調査申込所在地 = New System.Windows.Forms.TextBox()
        Me.Radio調査申込持家 = New System.Windows.Forms.RadioButton()
        Me.Radio調査申込借家 = New System.Windows.Forms.RadioButton()
        Me.Radio調査申込専住 = New System.Windows.Forms.RadioButton()
        Me.Radio調査申込併住 = New System.Windows.Forms.RadioButton()
        Me.Radio調査申込他 = New System.Windows.Forms.RadioButton()
        Me.Text調査申込電話 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Text調査申込住所 = New System.Windows.Forms.TextBox()
        Me.Text調査申込氏名 = New System.Windows.Forms.TextBox()
        Me.Text調査申込郵番 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Text報告日 = New System.Windows.Forms.TextBox()
        Me.Text報告月 = New System.Windows.Forms.TextBox()
        Me.Text報告年 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label調査西暦年 = New System.Windows.Forms.Label()
        Me.Text調査日 = New System.Windows.Forms.TextBox()
        Me.Text調査月 = New System.Windows.Forms.TextBox()
        Me.Text調査年 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckRetainingWall1 = New System.Windows.Forms.CheckBox()
        Me.CheckRetainingWall2 = New System.Windows.Forms.CheckBox()
        Me.CheckRetainingWall3 = New System.Windows.Forms.CheckBox()
        Me.CheckRetainingWall4 = New System.Windows.Forms.CheckBox()
        Me.CheckCliff1 = New System.Windows.Forms.CheckBox()
        Me.CheckCliff2 = New System.Windows.Forms.CheckBox()
        Me.CheckCliff3 = New System.Windows.Forms.CheckBox()
        Me.CheckCliff4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Check調査屋根材５ = New System.Windows.Forms.CheckBox()
        Me.Check調査屋根材４ = New System.Windows.Forms.CheckBox()
        Me.Check調査屋根材３ = New System.Windows.Forms.CheckBox()
        Me.Check調査屋根材２ = New System.Windows.Forms.CheckBox()
        Me.Check調査屋根材１ = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Check調査構造４ = New System.Windows.Forms.CheckBox()
        Me.Check調査構造３ = New System.Windows.Forms.CheckBox()
        Me.Check調査構造２ = New System.Windows.Forms.CheckBox()
        Me.Check調査構造１ = New System.Windows.Forms.CheckBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Text調査階数地下 = New System.Windows.Forms.TextBox()
        Me.Text調査階数地上 = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Text調査柱径 = New System.Windows.Forms.TextBox()
        Me.Text調査柱スパン = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Text調査竣工築年 = New System.Windows.Forms.TextBox()
        Me.Label調査竣工西暦年 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Text調査竣工月 = New System.Windows.Forms.TextBox()
        Me.Text調査竣工年 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Radio調査竣工平成 = New System.Windows.Forms.RadioButton()
        Me.Radio調査竣工昭和 = New System.Windows.Forms.RadioButton()
        Me.Radio調査竣工大正 = New System.Windows.Forms.RadioButton()
        Me.Radio調査竣工明治 = New System.Windows.Forms.RadioButton()
        Me.Text調査構造特記 = New System.Windows.Forms.TextBox()
        Me.Check調査外壁材７ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材６ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材５ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材４ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材３ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材２ = New System.Windows.Forms.CheckBox()
        Me.Check調査外壁材１ = New System.Windows.Forms.CheckBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Text調査１階小屋 = New System.Windows.Forms.TextBox()
        Me.Text調査２階小屋 = New System.Windows.Forms.TextBox()
        Me.Text調査３階小屋 = New System.Windows.Forms.TextBox()
        Me.Text調査延べ床 = New System.Windows.Forms.TextBox()
        Me.Text調査地階床 = New System.Windows.Forms.TextBox()
        Me.Text調査１階床 = New System.Windows.Forms.TextBox()
        Me.Text調査２階床 = New System.Windows.Forms.TextBox()
        Me.Text調査３階床 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Radio調査小屋裏２ = New System.Windows.Forms.RadioButton()
        Me.Radio調査小屋裏１ = New System.Windows.Forms.RadioButton()
        Me.Check調査露出躯３ = New System.Windows.Forms.CheckBox()
        Me.Check調査露出躯２ = New System.Windows.Forms.CheckBox()
        Me.Check調査露出躯１ = New System.Windows.Forms.CheckBox()
        Me.Check調査樋材３ = New System.Windows.Forms.CheckBox()
        Me.Check調査樋材２ = New System.Windows.Forms.CheckBox()
        Me.Check調査樋材１ = New System.Windows.Forms.CheckBox()
        Me.Text調査備考 = New System.Windows.Forms.TextBox()
        Me.Text調査吹抜縦 = New System.Windows.Forms.TextBox()
        Me.Text調査吹抜横 = New System.Windows.Forms.TextBox()
        Me.RadioAtrium1 = New System.Windows.Forms.RadioButton()
        Me.RadioAtrium2 = New System.Windows.Forms.RadioButton()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Text調査工事特記 = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Radio調査工事４２ = New System.Windows.Forms.RadioButton()
        Me.Radio調査工事４１ = New System.Windows.Forms.RadioButton()
        Me.Text調査工事内容４ = New System.Windows.Forms.TextBox()
        Me.Text調査工事施工４ = New System.Windows.Forms.TextBox()
        Me.Text調査工事種別４ = New System.Windows.Forms.TextBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.Radio調査工事３２ = New System.Windows.Forms.RadioButton()
        Me.Radio調査工事３１ = New System.Windows.Forms.RadioButton()
        Me.Text調査工事内容３ = New System.Windows.Forms.TextBox()
        Me.SurveyWorkExecution3Text = New System.Windows.Forms.TextBox()
        Me.SurveyWorkType3Text = New System.Windows.Forms.TextBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.SurveyWorkRadio22 = New System.Windows.Forms.RadioButton()
        Me.SurveyWorkRadio21 = New System.Windows.Forms.RadioButton()
        Me.SurveyWorkDetail2Text = New System.Windows.Forms.TextBox()
        Me.SurveyWorkExecution2Text = New System.Windows.Forms.TextBox()
        Me.SurveyWorkType2Text = New System.Windows.Forms.TextBox()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.SurveyWorkRadio12 = New System.Windows.Forms.RadioButton()
        Me.SurveyWorkRadio11 = New System.Windows.Forms.RadioButton()
        Me.SurveyWorkDetail1Text = New System.Windows.Forms.TextBox()
        Me.SurveyWorkExecution1Text = New System.Windows.Forms.TextBox()
        Me.SurveyWorkType1Text = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Text調査短辺スパン = New System.Windows.Forms.TextBox()
        Me.ShortSpanRadio3 = New System.Windows.Forms.RadioButton()
        Me.ShortSpanRadio2 = New System.Windows.Forms.RadioButton()
        Me.ShortSpanRadio1 = New System.Windows.Forms.RadioButton()
        Me.Button調査診断面 = New System.Windows.Forms.Button()
        Me.Button調査小屋面 = New System.Windows.Forms.Button()
        Me.DrawingPresenceRadio5 = New System.Windows.Forms.RadioButton()
        Me.DrawingPresenceRadio4 = New System.Windows.Forms.RadioButton()
        Me.DrawingPresenceRadio3 = New System.Windows.Forms.RadioButton()
        Me.DrawingPresenceRadio2 = New System.Windows.Forms.RadioButton()
        Me.DrawingPresenceRadio1 = New System.Windows.Forms.RadioButton()
        Me.DrawingCheck6 = New System.Windows.Forms.CheckBox()
        Me.DrawingCheck5 = New System.Windows.Forms.CheckBox()
        Me.DrawingCheck4 = New System.Windows.Forms.CheckBox()
        Me.DrawingCheck3 = New System.Windows.Forms.CheckBox()
        Me.DrawingCheck2 = New System.Windows.Forms.CheckBox()
        Me.DrawingCheck1 = New System.Windows.Forms.CheckBox()
        Me.PublicLoanRadio2 = New System.Windows.Forms.RadioButton()
        Me.PublicLoanRadio1 = New System.Windows.Forms.RadioButton()
        Me.DisasterCheck2 = New System.Windows.Forms.CheckBox()
        Me.DisasterCheck1 = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.ReinforcementRadio3 = New System.Windows.Forms.RadioButton()
        Me.ReinforcementRadio2 = New System.Windows.Forms.RadioButton()
        Me.ReinforcementRadio1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.FootingRadio3 = New System.Windows.Forms.RadioButton()
        Me.FootingRadio2 = New System.Windows.Forms.RadioButton()
        Me.FootingRadio1 = New System.Windows.Forms.RadioButton()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.AxisJointRadio24 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio23 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio22 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio21 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio13 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio12 = New System.Windows.Forms.RadioButton()
        Me.AxisJointRadio11 = New System.Windows.Forms.RadioButton()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.AxisCrackRadio23 = New System.Windows.Forms.RadioButton()
        Me.AxisCrackRadio22 = New System.Windows.Forms.RadioButton()
        Me.AxisCrackRadio21 = New System.Windows.Forms.RadioButton()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.AxisCrackRadio13 = New System.Windows.Forms.RadioButton()
        Me.AxisCrackRadio12 = New System.Windows.Forms.RadioButton()
        Me.AxisCrackRadio11 = New System.Windows.Forms.RadioButton()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.GroupBox45 = New System.Windows.Forms.GroupBox()
        Me.Radio聞取地形４ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地形３ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地形２ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地形１ = New System.Windows.Forms.RadioButton()
        Me.GroupBox44 = New System.Windows.Forms.GroupBox()
        Me.Radio聞取地盤４ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地盤３ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地盤２ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取地盤１ = New System.Windows.Forms.RadioButton()
        Me.GroupBox43 = New System.Windows.Forms.GroupBox()
        Me.Radio聞取白蟻５ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取白蟻４ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取白蟻３ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取白蟻２ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取白蟻１ = New System.Windows.Forms.RadioButton()
        Me.GroupBox42 = New System.Windows.Forms.GroupBox()
        Me.Radio聞取基礎４ = New System.Windows.Forms.RadioButton()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Radio聞取基礎３ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取基礎２ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取基礎１ = New System.Windows.Forms.RadioButton()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.RadioFireBrace11 = New System.Windows.Forms.RadioButton()
        Me.RadioFireBrace12 = New System.Windows.Forms.RadioButton()
        Me.RadioFireBrace13 = New System.Windows.Forms.RadioButton()
        Me.RadioFireBrace21 = New System.Windows.Forms.RadioButton()
        Me.RadioFireBrace22 = New System.Windows.Forms.RadioButton()
        Me.RadioPlywood1 = New System.Windows.Forms.RadioButton()
        Me.RadioPlywood2 = New System.Windows.Forms.RadioButton()
        Me.RadioPlywood3 = New System.Windows.Forms.RadioButton()
        Me.RadioLowerRoofMetal1 = New System.Windows.Forms.RadioButton()
        Me.RadioLowerRoofMetal2 = New System.Windows.Forms.RadioButton()
        Me.RadioLowerRoofMetal3 = New System.Windows.Forms.RadioButton()
        Me.RadioConcreteBlockFence1 = New System.Windows.Forms.RadioButton()
        Me.RadioConcreteBlockFence2 = New System.Windows.Forms.RadioButton()
        Me.RadioConcreteBlockFence3 = New System.Windows.Forms.RadioButton()
        Me.RadioInterviewBrace1 = New System.Windows.Forms.RadioButton()
        Me.RadioInterviewBrace2 = New System.Windows.Forms.RadioButton()
        Me.RadioInterviewBrace3 = New System.Windows.Forms.RadioButton()
        Me.CheckInterviewOther1 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther2 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther3 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther4 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther5 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther6 = New System.Windows.Forms.CheckBox()
        Me.CheckInterviewOther7 = New System.Windows.Forms.CheckBox()
        Me.Text聞取他 = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.GroupBox41 = New System.Windows.Forms.GroupBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Text聞取土塗厚 = New System.Windows.Forms.TextBox()
        Me.Radio聞取土塗３ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取土塗２ = New System.Windows.Forms.RadioButton()
        Me.Radio聞取土塗１ = New System.Windows.Forms.RadioButton()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Text聞取筋２ = New System.Windows.Forms.TextBox()
        Me.Text聞取筋１ = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GroupBox48 = New System.Windows.Forms.GroupBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Radio地形状況４ = New System.Windows.Forms.RadioButton()
        Me.Radio地形状況３ = New System.Windows.Forms.RadioButton()
        Me.Radio地形状況２ = New System.Windows.Forms.RadioButton()
        Me.Radio地形状況１ = New System.Windows.Forms.RadioButton()
        Me.ShapeContainer5 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape54 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape55 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape56 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape57 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape58 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape59 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GroupBox47 = New System.Windows.Forms.GroupBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Radio地盤状況８ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況７ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況６ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況５ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況４ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況３ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況２ = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況１ = New System.Windows.Forms.RadioButton()
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape52 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape51 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape50 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape49 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape48 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape47 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape46 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBox50 = New System.Windows.Forms.GroupBox()
        Me.GroupBox51 = New System.Windows.Forms.GroupBox()
        Me.GroupBox49 = New System.Windows.Forms.GroupBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Text伝統柱寸法 = New System.Windows.Forms.TextBox()
        Me.Check伝統構法２ = New System.Windows.Forms.CheckBox()
        Me.Check伝統構法１ = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer6 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape68 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape67 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape66 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape65 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape64 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape63 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape62 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape61 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape60 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape53 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Text老朽外存事象 = New System.Windows.Forms.TextBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.LineShape75 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape74 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape73 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape72 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape71 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape70 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape69 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.AgedStorageCheck95 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck94 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck83 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck93 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck76 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck82 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck65 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck77 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck56 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck54 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck75 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck15 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck24 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck35 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck45 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck64 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck52 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck81 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck61 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck91 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck92 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck51 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck22 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck74 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck63 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck55 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck44 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck34 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck23 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck71 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck41 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck31 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck62 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck53 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck43 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck33 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck14 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck21 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck13 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck73 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck72 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck32 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck42 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck12 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck90 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck80 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck70 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck60 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck50 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck40 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck30 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck20 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck10 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageCheck11 = New System.Windows.Forms.CheckBox()
        Me.GroupBox52 = New System.Windows.Forms.GroupBox()
        Me.AgedStorageBCheck44 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck43 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck52 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck36 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck42 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck25 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck37 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck16 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck14 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck35 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck24 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck12 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck41 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck21 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck51 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck11 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck34 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck23 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck15 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck31 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck22 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck13 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck33 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck32 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck50 = New System.Windows.Forms.CheckBox()
        Me.AgedStorageBCheck40 = New System.Windows.Forms.CheckBox()
        Me.Check老朽Ｂ存３０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽Ｂ存２０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽Ｂ存１０ = New System.Windows.Forms.CheckBox()
        Me.Text老朽Ｂ存事象 = New System.Windows.Forms.TextBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.ShapeContainer7 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape78 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape81 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape82 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape83 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape84 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape85 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape86 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape87 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape88 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape89 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape90 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape91 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape92 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GroupBox53 = New System.Windows.Forms.GroupBox()
        Me.Check老朽内存３６ = New System.Windows.Forms.CheckBox()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Check老朽内存３５ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存５３ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存５２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存６１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存５１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存４３ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存３４ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存２２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存７１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存４１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存３１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存３３ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存１４ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存２１ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存１３ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存７３ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存７２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存３２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存４２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存１２ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存７０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存６０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存５０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存４０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存３０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存２０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存１０ = New System.Windows.Forms.CheckBox()
        Me.Check老朽内存１１ = New System.Windows.Forms.CheckBox()
        Me.Text老朽内存事象 = New System.Windows.Forms.TextBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.ShapeContainer8 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape106 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape77 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape80 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape93 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape94 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape95 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape96 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape97 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape98 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape99 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape100 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape101 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape102 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape103 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape104 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape105 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.GroupBox54 = New System.Windows.Forms.GroupBox()
        Me.Text診断技術者１ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者２ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者３ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者４ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者５ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者６ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者７ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者８ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者９ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者１０ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者１１ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者１２ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者１３ = New System.Windows.Forms.TextBox()
        Me.Text診断技術者１４ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付１ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付２ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付３ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付４ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付５ = New System.Windows.Forms.TextBox()
        Me.Text市町村受付６ = New System.Windows.Forms.TextBox()
        Me.Radio建築士１ = New System.Windows.Forms.RadioButton()
        Me.Radio建築士２ = New System.Windows.Forms.RadioButton()
        Me.Radio建築士３ = New System.Windows.Forms.RadioButton()
        Me.Button診断技術者読込 = New System.Windows.Forms.Button()
        Me.Button診断技術者登録 = New System.Windows.Forms.Button()
        Me.LabelSeismicWallYLocation = New System.Windows.Forms.Label()
        Me.LabelSeismicWallXLocation = New System.Windows.Forms.Label()
        Me.LineShape109 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape108 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape107 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape79 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape76 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Panel制震金具表 = New System.Windows.Forms.Panel()
        Me.Label制震１倍率 = New System.Windows.Forms.Label()
        Me.Label制震２倍率 = New System.Windows.Forms.Label()
        Me.Label制震Ｘ１箇所 = New System.Windows.Forms.Label()
        Me.Label制震Ｙ１箇所 = New System.Windows.Forms.Label()
        Me.Label制震Ｘ２箇所 = New System.Windows.Forms.Label()
        Me.Label制震Ｙ２箇所 = New System.Windows.Forms.Label()
        Me.Label制震壁倍率 = New System.Windows.Forms.Label()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Panel設定ボタン = New System.Windows.Forms.Panel()
        Me.Button終了 = New System.Windows.Forms.Button()
        Me.Button上書保存 = New System.Windows.Forms.Button()
        Me.Text調査屋根材 = New System.Windows.Forms.TextBox()
        Me.Text調査樋材 = New System.Windows.Forms.TextBox()
        Me.Text調査外壁材 = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Button短辺割増１ = New System.Windows.Forms.Button()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button短辺割増２ = New System.Windows.Forms.Button()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.GroupFreeTextY = New System.Windows.Forms.GroupBox()
        Me.DataGridViewFreeY = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button戻る = New System.Windows.Forms.Button()
        Me.GroupFreeTextX = New System.Windows.Forms.GroupBox()
        Me.DataGridViewFreeX = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button設定 = New System.Windows.Forms.Button()
        Me.Text報告日2 = New System.Windows.Forms.TextBox()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.Text報告月2 = New System.Windows.Forms.TextBox()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.Text報告年2 = New System.Windows.Forms.TextBox()
        Me.Group重心剛心 = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Label重剛心差Ｘ方向 = New System.Windows.Forms.Label()
        Me.Label重剛心差Ｙ方向 = New System.Windows.Forms.Label()
        Me.Group直下率 = New System.Windows.Forms.GroupBox()
        Me.LabelＸ直下率 = New System.Windows.Forms.Label()
        Me.LabelＹ直下率 = New System.Windows.Forms.Label()
        Me.LabelＸ直下率判定 = New System.Windows.Forms.Label()
        Me.LabelＹ直下率判定 = New System.Windows.Forms.Label()
        Me.Group隅部両方向 = New System.Windows.Forms.GroupBox()
        Me.Label隅両率 = New System.Windows.Forms.Label()
        Me.Label隅両率判定 = New System.Windows.Forms.Label()
        Me.Group隅部片方向 = New System.Windows.Forms.GroupBox()
        Me.Label隅片率 = New System.Windows.Forms.Label()
        Me.Label隅片率判定 = New System.Windows.Forms.Label()
        Me.Panel隅部判定表 = New System.Windows.Forms.Panel()
        Me.Label隅部注意書 = New System.Windows.Forms.Label()
        Me.Group階数 = New System.Windows.Forms.GroupBox()
        Me.Radio１階 = New System.Windows.Forms.RadioButton()
        Me.Radio２階 = New System.Windows.Forms.RadioButton()
        Me.Radio３階 = New System.Windows.Forms.RadioButton()
        Me.Label柱直下率判定 = New System.Windows.Forms.Label()
        Me.Label柱直下率 = New System.Windows.Forms.Label()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.LineShape110 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.Combo報告年1 = New System.Windows.Forms.ComboBox()
        Me.Combo報告年2 = New System.Windows.Forms.ComboBox()
        Me.Combo調査年 = New System.Windows.Forms.ComboBox()
        Me.Combo診断技術者登録 = New System.Windows.Forms.ComboBox()
        Me.Combo診断事務所登録 = New System.Windows.Forms.ComboBox()
        Me.Combo事務所登録 = New System.Windows.Forms.ComboBox()
        Me.Radio調査竣工令和 = New System.Windows.Forms.RadioButton()
        Me.Combo受付年月日 = New System.Windows.Forms.ComboBox()
        Me.Button築年数 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.Button存在部位クリア = New System.Windows.Forms.Button()
        Me.Group水平構面仕様 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.Check最前面 = New System.Windows.Forms.CheckBox()
        Me.Label仕様番号 = New System.Windows.Forms.Label()
        Me.Radio地盤状況11 = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況10 = New System.Windows.Forms.RadioButton()
        Me.Radio地盤状況12 = New System.Windows.Forms.RadioButton()
        Me.LineShape111 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Group軒上外壁説明 = New System.Windows.Forms.GroupBox()
        Me.Group軒上外壁説明3 = New System.Windows.Forms.GroupBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Text軒上外壁説明3 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button軒上外壁説明戻る = New System.Windows.Forms.Button()
        Me.Button軒上外壁説明設定 = New System.Windows.Forms.Button()
        Me.Group軒上外壁説明2 = New System.Windows.Forms.GroupBox()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.Text軒上外壁説明2 = New System.Windows.Forms.TextBox()
        Me.Group軒上外壁説明R = New System.Windows.Forms.GroupBox()
        Me.Label845 = New System.Windows.Forms.Label()
        Me.Text軒上外壁説明R = New System.Windows.Forms.TextBox()
        Me.Panel建告1460 = New System.Windows.Forms.Panel()
        Me.Group建告1460 = New System.Windows.Forms.GroupBox()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.Label221 = New System.Windows.Forms.Label()
        Me.Label220 = New System.Windows.Forms.Label()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.Label218 = New System.Windows.Forms.Label()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.Label216 = New System.Windows.Forms.Label()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.ShapeContainer9 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape124 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape123 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape122 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape121 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape120 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape119 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape118 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape117 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape116 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape115 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape114 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape113 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape112 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Buttonは02 = New System.Windows.Forms.Button()
        Me.Buttonは05 = New System.Windows.Forms.Button()
        Me.Buttonは04 = New System.Windows.Forms.Button()
        Me.Buttonは03 = New System.Windows.Forms.Button()
        Me.Buttonち02 = New System.Windows.Forms.Button()
        Me.Buttonと02 = New System.Windows.Forms.Button()
        Me.Buttonと05 = New System.Windows.Forms.Button()
        Me.Buttonと03 = New System.Windows.Forms.Button()
        Me.Buttonと06 = New System.Windows.Forms.Button()
        Me.Buttonと04 = New System.Windows.Forms.Button()
        Me.Buttonほ02 = New System.Windows.Forms.Button()
        Me.Buttonに05 = New System.Windows.Forms.Button()
        Me.Buttonに04 = New System.Windows.Forms.Button()
        Me.Buttonに03 = New System.Windows.Forms.Button()
        Me.Buttonに02 = New System.Windows.Forms.Button()
        Me.Buttonろ10 = New System.Windows.Forms.Button()
        Me.Buttonろ07 = New System.Windows.Forms.Button()
        Me.Buttonろ09 = New System.Windows.Forms.Button()
        Me.Buttonろ08 = New System.Windows.Forms.Button()
        Me.Buttonろ06 = New System.Windows.Forms.Button()
        Me.Buttonろ04 = New System.Windows.Forms.Button()
        Me.Buttonろ03 = New System.Windows.Forms.Button()
        Me.Buttonろ05 = New System.Windows.Forms.Button()
        Me.Buttonろ02 = New System.Windows.Forms.Button()
        Me.Buttonい07 = New System.Windows.Forms.Button()
        Me.Buttonい10 = New System.Windows.Forms.Button()
        Me.Buttonい08 = New System.Windows.Forms.Button()
        Me.Buttonい05 = New System.Windows.Forms.Button()
        Me.Buttonい04 = New System.Windows.Forms.Button()
        Me.Buttonい03 = New System.Windows.Forms.Button()
        Me.Buttonい02 = New System.Windows.Forms.Button()
        Me.Buttonい06 = New System.Windows.Forms.Button()
        Me.Buttonい09 = New System.Windows.Forms.Button()
        Me.Buttonぬ01 = New System.Windows.Forms.Button()
        Me.Buttonり01 = New System.Windows.Forms.Button()
        Me.Buttonち01 = New System.Windows.Forms.Button()
        Me.Buttonと01 = New System.Windows.Forms.Button()
        Me.Buttonへ01 = New System.Windows.Forms.Button()
        Me.Buttonほ01 = New System.Windows.Forms.Button()
        Me.Buttonに01 = New System.Windows.Forms.Button()
        Me.Buttonは01 = New System.Windows.Forms.Button()
        Me.Buttonろ01 = New System.Windows.Forms.Button()
        Me.Buttonい01 = New System.Windows.Forms.Button()
        Me.Button建告1460戻る = New System.Windows.Forms.Button()
        Me.Label287 = New System.Windows.Forms.Label()
        Me.Label286 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox45.SuspendLayout()
        Me.GroupBox44.SuspendLayout()
        Me.GroupBox43.SuspendLayout()
        Me.GroupBox42.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox35.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox48.SuspendLayout()
        Me.GroupBox47.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox50.SuspendLayout()
        Me.GroupBox51.SuspendLayout()
        Me.GroupBox49.SuspendLayout()
        Me.GroupBox52.SuspendLayout()
        Me.GroupBox53.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox54.SuspendLayout()
        Me.Panel制震金具表.SuspendLayout()
        Me.Panel設定ボタン.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.GroupFreeTextY.SuspendLayout()
        Me.GroupFreeTextX.SuspendLayout()
        Me.Group重心剛心.SuspendLayout()
        Me.Group直下率.SuspendLayout()
        Me.Group隅部両方向.SuspendLayout()
        Me.Group隅部片方向.SuspendLayout()
        Me.Panel隅部判定表.SuspendLayout()
        Me.Group階数.SuspendLayout()
        Me.Group水平構面仕様.SuspendLayout()
        Me.Group軒上外壁説明.SuspendLayout()
        Me.Group軒上外壁説明3.SuspendLayout()
        Me.Group軒上外壁説明2.SuspendLayout()
        Me.Group軒上外壁説明R.SuspendLayout()
        Me.Panel建告1460.SuspendLayout()
        Me.Group建告1460.SuspendLayout()
        CType(Me.DataGridViewFreeY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewFreeX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Location = New System.Drawing.Point(10, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(810, 560)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Text = "TabControl1"
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(802, 534)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox13)
        Me.Panel1.Controls.Add(Me.GroupBox12)
        Me.Panel1.Controls.Add(Me.GroupBox11)
        Me.Panel1.Controls.Add(Me.GroupBox10)
        Me.Panel1.Controls.Add(Me.GroupBox9)
        Me.Panel1.Controls.Add(Me.GroupBox8)
        Me.Panel1.Controls.Add(Me.GroupBox7)
        Me.Panel1.Controls.Add(Me.GroupBox6)
        Me.Panel1.Controls.Add(Me.GroupBox16)
        Me.Panel1.Controls.Add(Me.GroupBox15)
        Me.Panel1.Controls.Add(Me.GroupBox14)
        Me.Panel1.Controls.Add(Me.GroupBox25)
        Me.Panel1.Controls.Add(Me.GroupBox24)
        Me.Panel1.Controls.Add(Me.GroupBox23)
        Me.Panel1.Controls.Add(Me.GroupBox22)
        Me.Panel1.Controls.Add(Me.GroupBox17)
        Me.Panel1.Controls.Add(Me.GroupBox21)
        Me.Panel1.Controls.Add(Me.GroupBox20)
        Me.Panel1.Controls.Add(Me.GroupBox19)
        Me.Panel1.Controls.Add(Me.GroupBox18)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(780, 1369)
        Me.Panel1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Text報告日)
        Me.GroupBox2.Controls.Add(Me.Text報告月)
        Me.GroupBox2.Controls.Add(Me.Text報告年)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Text報告日2)
        Me.GroupBox2.Controls.Add(Me.Label203)
        Me.GroupBox2.Controls.Add(Me.Text報告月2)
        Me.GroupBox2.Controls.Add(Me.Label208)
        Me.GroupBox2.Controls.Add(Me.Label209)
        Me.GroupBox2.Controls.Add(Me.Text報告年2)
        Me.GroupBox2.Controls.Add(Me.Combo報告年1)
        Me.GroupBox2.Controls.Add(Me.Combo報告年2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(714, 71)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.Text = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Text報告日
        '
        Me.Text報告日.Location = New System.Drawing.Point(6, 18)
        Me.Text報告日.Name = "Text報告日"
        Me.Text報告日.Size = New System.Drawing.Size(80, 19)
        Me.Text報告日.TabIndex = 0
        '
        'Text報告月
        '
        Me.Text報告月.Location = New System.Drawing.Point(92, 18)
        Me.Text報告月.Name = "Text報告月"
        Me.Text報告月.Size = New System.Drawing.Size(80, 19)
        Me.Text報告月.TabIndex = 1
        '
        'Text報告年
        '
        Me.Text報告年.Location = New System.Drawing.Point(178, 18)
        Me.Text報告年.Name = "Text報告年"
        Me.Text報告年.Size = New System.Drawing.Size(80, 19)
        Me.Text報告年.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(264, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 12)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(316, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 12)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Label17"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(368, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 12)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "Label18"
        '
        'Text報告日2
        '
        Me.Text報告日2.Location = New System.Drawing.Point(420, 18)
        Me.Text報告日2.Name = "Text報告日2"
        Me.Text報告日2.Size = New System.Drawing.Size(80, 19)
        Me.Text報告日2.TabIndex = 6
        Me.Text報告日2.Visible = False
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(506, 18)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(52, 12)
        Me.Label203.TabIndex = 7
        Me.Label203.Text = "Label203"
        Me.Label203.Visible = False
        '
        'Text報告月2
        '
        Me.Text報告月2.Location = New System.Drawing.Point(564, 18)
        Me.Text報告月2.Name = "Text報告月2"
        Me.Text報告月2.Size = New System.Drawing.Size(80, 19)
        Me.Text報告月2.TabIndex = 8
        Me.Text報告月2.Visible = False
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(650, 18)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(52, 12)
        Me.Label208.TabIndex = 9
        Me.Label208.Text = "Label208"
        Me.Label208.Visible = False
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(6, 43)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(52, 12)
        Me.Label209.TabIndex = 10
        Me.Label209.Text = "Label209"
        Me.Label209.Visible = False
        '
        'Text報告年2
        '
        Me.Text報告年2.Location = New System.Drawing.Point(64, 43)
        Me.Text報告年2.Name = "Text報告年2"
        Me.Text報告年2.Size = New System.Drawing.Size(80, 19)
        Me.Text報告年2.TabIndex = 11
        Me.Text報告年2.Visible = False
        '
        'Combo報告年1
        '
        Me.Combo報告年1.Location = New System.Drawing.Point(150, 43)
        Me.Combo報告年1.Name = "Combo報告年1"
        Me.Combo報告年1.Size = New System.Drawing.Size(100, 20)
        Me.Combo報告年1.TabIndex = 12
        '
        'Combo報告年2
        '
        Me.Combo報告年2.Location = New System.Drawing.Point(256, 43)
        Me.Combo報告年2.Name = "Combo報告年2"
        Me.Combo報告年2.Size = New System.Drawing.Size(100, 20)
        Me.Combo報告年2.TabIndex = 13
        Me.Combo報告年2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label調査西暦年)
        Me.GroupBox1.Controls.Add(Me.Text調査日)
        Me.GroupBox1.Controls.Add(Me.Text調査月)
        Me.GroupBox1.Controls.Add(Me.Text調査年)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Combo調査年)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(602, 46)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.Text = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label調査西暦年
        '
        Me.Label調査西暦年.AutoSize = True
        Me.Label調査西暦年.Location = New System.Drawing.Point(6, 18)
        Me.Label調査西暦年.Name = "Label調査西暦年"
        Me.Label調査西暦年.Size = New System.Drawing.Size(64, 12)
        Me.Label調査西暦年.TabIndex = 0
        Me.Label調査西暦年.Text = "調査西暦年"
        '
        'Text調査日
        '
        Me.Text調査日.Location = New System.Drawing.Point(76, 18)
        Me.Text調査日.Name = "Text調査日"
        Me.Text調査日.Size = New System.Drawing.Size(80, 19)
        Me.Text調査日.TabIndex = 1
        '
        'Text調査月
        '
        Me.Text調査月.Location = New System.Drawing.Point(162, 18)
        Me.Text調査月.Name = "Text調査月"
        Me.Text調査月.Size = New System.Drawing.Size(80, 19)
        Me.Text調査月.TabIndex = 2
        '
        'Text調査年
        '
        Me.Text調査年.Location = New System.Drawing.Point(248, 18)
        Me.Text調査年.Name = "Text調査年"
        Me.Text調査年.Size = New System.Drawing.Size(80, 19)
        Me.Text調査年.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(334, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 12)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Label13"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(386, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 12)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Label12"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(438, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 12)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Label11"
        '
        'Combo調査年
        '
        Me.Combo調査年.Location = New System.Drawing.Point(490, 18)
        Me.Combo調査年.Name = "Combo調査年"
        Me.Combo調査年.Size = New System.Drawing.Size(100, 20)
        Me.Combo調査年.TabIndex = 7
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.CheckCliff1)
        Me.GroupBox13.Controls.Add(Me.CheckCliff2)
        Me.GroupBox13.Controls.Add(Me.CheckCliff3)
        Me.GroupBox13.Controls.Add(Me.CheckCliff4)
        Me.GroupBox13.Location = New System.Drawing.Point(3, 132)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(260, 42)
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.Text = "GroupBox13"
        Me.GroupBox13.TabStop = False
        '
        'CheckCliff1
        '
        Me.CheckCliff1.AutoSize = True
        Me.CheckCliff1.Location = New System.Drawing.Point(6, 18)
        Me.CheckCliff1.Name = "CheckCliff1"
        Me.CheckCliff1.Size = New System.Drawing.Size(56, 16)
        Me.CheckCliff1.TabIndex = 0
        Me.CheckCliff1.Text = "Cliff1"
        Me.CheckCliff1.UseVisualStyleBackColor = True
        '
        'CheckCliff2
        '
        Me.CheckCliff2.AutoSize = True
        Me.CheckCliff2.Location = New System.Drawing.Point(68, 18)
        Me.CheckCliff2.Name = "CheckCliff2"
        Me.CheckCliff2.Size = New System.Drawing.Size(56, 16)
        Me.CheckCliff2.TabIndex = 1
        Me.CheckCliff2.Text = "Cliff2"
        Me.CheckCliff2.UseVisualStyleBackColor = True
        '
        'CheckCliff3
        '
        Me.CheckCliff3.AutoSize = True
        Me.CheckCliff3.Location = New System.Drawing.Point(130, 18)
        Me.CheckCliff3.Name = "CheckCliff3"
        Me.CheckCliff3.Size = New System.Drawing.Size(56, 16)
        Me.CheckCliff3.TabIndex = 2
        Me.CheckCliff3.Text = "Cliff3"
        Me.CheckCliff3.UseVisualStyleBackColor = True
        '
        'CheckCliff4
        '
        Me.CheckCliff4.AutoSize = True
        Me.CheckCliff4.Location = New System.Drawing.Point(192, 18)
        Me.CheckCliff4.Name = "CheckCliff4"
        Me.CheckCliff4.Size = New System.Drawing.Size(56, 16)
        Me.CheckCliff4.TabIndex = 3
        Me.CheckCliff4.Text = "Cliff4"
        Me.CheckCliff4.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CheckRetainingWall1)
        Me.GroupBox12.Controls.Add(Me.CheckRetainingWall2)
        Me.GroupBox12.Controls.Add(Me.CheckRetainingWall3)
        Me.GroupBox12.Controls.Add(Me.CheckRetainingWall4)
        Me.GroupBox12.Location = New System.Drawing.Point(269, 132)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(452, 42)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.Text = "GroupBox12"
        Me.GroupBox12.TabStop = False
        '
        'CheckRetainingWall1
        '
        Me.CheckRetainingWall1.AutoSize = True
        Me.CheckRetainingWall1.Location = New System.Drawing.Point(6, 18)
        Me.CheckRetainingWall1.Name = "CheckRetainingWall1"
        Me.CheckRetainingWall1.Size = New System.Drawing.Size(104, 16)
        Me.CheckRetainingWall1.TabIndex = 0
        Me.CheckRetainingWall1.Text = "RetainingWall1"
        Me.CheckRetainingWall1.UseVisualStyleBackColor = True
        '
        'CheckRetainingWall2
        '
        Me.CheckRetainingWall2.AutoSize = True
        Me.CheckRetainingWall2.Location = New System.Drawing.Point(116, 18)
        Me.CheckRetainingWall2.Name = "CheckRetainingWall2"
        Me.CheckRetainingWall2.Size = New System.Drawing.Size(104, 16)
        Me.CheckRetainingWall2.TabIndex = 1
        Me.CheckRetainingWall2.Text = "RetainingWall2"
        Me.CheckRetainingWall2.UseVisualStyleBackColor = True
        '
        'CheckRetainingWall3
        '
        Me.CheckRetainingWall3.AutoSize = True
        Me.CheckRetainingWall3.Location = New System.Drawing.Point(226, 18)
        Me.CheckRetainingWall3.Name = "CheckRetainingWall3"
        Me.CheckRetainingWall3.Size = New System.Drawing.Size(104, 16)
        Me.CheckRetainingWall3.TabIndex = 2
        Me.CheckRetainingWall3.Text = "RetainingWall3"
        Me.CheckRetainingWall3.UseVisualStyleBackColor = True
        '
        'CheckRetainingWall4
        '
        Me.CheckRetainingWall4.AutoSize = True
        Me.CheckRetainingWall4.Location = New System.Drawing.Point(336, 18)
        Me.CheckRetainingWall4.Name = "CheckRetainingWall4"
        Me.CheckRetainingWall4.Size = New System.Drawing.Size(104, 16)
        Me.CheckRetainingWall4.TabIndex = 3
        Me.CheckRetainingWall4.Text = "RetainingWall4"
        Me.CheckRetainingWall4.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Radio調査申込専住)
        Me.GroupBox11.Controls.Add(Me.Radio調査申込併住)
        Me.GroupBox11.Controls.Add(Me.Radio調査申込他)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 180)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(294, 42)
        Me.GroupBox11.TabIndex = 4
        Me.GroupBox11.Text = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'Radio調査申込専住
        '
        Me.Radio調査申込専住.AutoSize = True
        Me.Radio調査申込専住.Location = New System.Drawing.Point(6, 18)
        Me.Radio調査申込専住.Name = "Radio調査申込専住"
        Me.Radio調査申込専住.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査申込専住.TabIndex = 0
        Me.Radio調査申込専住.Text = "調査申込専住"
        Me.Radio調査申込専住.UseVisualStyleBackColor = True
        '
        'Radio調査申込併住
        '
        Me.Radio調査申込併住.AutoSize = True
        Me.Radio調査申込併住.Location = New System.Drawing.Point(104, 18)
        Me.Radio調査申込併住.Name = "Radio調査申込併住"
        Me.Radio調査申込併住.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査申込併住.TabIndex = 1
        Me.Radio調査申込併住.Text = "調査申込併住"
        Me.Radio調査申込併住.UseVisualStyleBackColor = True
        '
        'Radio調査申込他
        '
        Me.Radio調査申込他.AutoSize = True
        Me.Radio調査申込他.Location = New System.Drawing.Point(202, 18)
        Me.Radio調査申込他.Name = "Radio調査申込他"
        Me.Radio調査申込他.Size = New System.Drawing.Size(80, 16)
        Me.Radio調査申込他.TabIndex = 2
        Me.Radio調査申込他.Text = "調査申込他"
        Me.Radio調査申込他.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Text調査申込名称)
        Me.GroupBox10.Controls.Add(Me.Text調査申込所在地)
        Me.GroupBox10.Controls.Add(Me.Radio調査申込持家)
        Me.GroupBox10.Controls.Add(Me.Radio調査申込借家)
        Me.GroupBox10.Controls.Add(Me.Text調査申込電話)
        Me.GroupBox10.Controls.Add(Me.Label33)
        Me.GroupBox10.Controls.Add(Me.Text調査申込住所)
        Me.GroupBox10.Controls.Add(Me.Text調査申込氏名)
        Me.GroupBox10.Controls.Add(Me.Text調査申込郵番)
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Controls.Add(Me.Label30)
        Me.GroupBox10.Controls.Add(Me.Label31)
        Me.GroupBox10.Controls.Add(Me.Label32)
        Me.GroupBox10.Location = New System.Drawing.Point(3, 228)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(690, 70)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.Text = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'Text調査申込名称
        '
        Me.Text調査申込名称.Location = New System.Drawing.Point(6, 18)
        Me.Text調査申込名称.Name = "Text調査申込名称"
        Me.Text調査申込名称.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込名称.TabIndex = 0
        '
        'Text調査申込所在地
        '
        Me.Text調査申込所在地.Location = New System.Drawing.Point(92, 18)
        Me.Text調査申込所在地.Name = "Text調査申込所在地"
        Me.Text調査申込所在地.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込所在地.TabIndex = 1
        '
        'Radio調査申込持家
        '
        Me.Radio調査申込持家.AutoSize = True
        Me.Radio調査申込持家.Location = New System.Drawing.Point(178, 18)
        Me.Radio調査申込持家.Name = "Radio調査申込持家"
        Me.Radio調査申込持家.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査申込持家.TabIndex = 2
        Me.Radio調査申込持家.Text = "調査申込持家"
        Me.Radio調査申込持家.UseVisualStyleBackColor = True
        '
        'Radio調査申込借家
        '
        Me.Radio調査申込借家.AutoSize = True
        Me.Radio調査申込借家.Location = New System.Drawing.Point(276, 18)
        Me.Radio調査申込借家.Name = "Radio調査申込借家"
        Me.Radio調査申込借家.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査申込借家.TabIndex = 3
        Me.Radio調査申込借家.Text = "調査申込借家"
        Me.Radio調査申込借家.UseVisualStyleBackColor = True
        '
        'Text調査申込電話
        '
        Me.Text調査申込電話.Location = New System.Drawing.Point(374, 18)
        Me.Text調査申込電話.Name = "Text調査申込電話"
        Me.Text調査申込電話.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込電話.TabIndex = 4
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(460, 18)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(46, 12)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "Label33"
        '
        'Text調査申込住所
        '
        Me.Text調査申込住所.Location = New System.Drawing.Point(512, 18)
        Me.Text調査申込住所.Name = "Text調査申込住所"
        Me.Text調査申込住所.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込住所.TabIndex = 6
        '
        'Text調査申込氏名
        '
        Me.Text調査申込氏名.Location = New System.Drawing.Point(598, 18)
        Me.Text調査申込氏名.Name = "Text調査申込氏名"
        Me.Text調査申込氏名.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込氏名.TabIndex = 7
        '
        'Text調査申込郵番
        '
        Me.Text調査申込郵番.Location = New System.Drawing.Point(6, 43)
        Me.Text調査申込郵番.Name = "Text調査申込郵番"
        Me.Text調査申込郵番.Size = New System.Drawing.Size(80, 19)
        Me.Text調査申込郵番.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(92, 43)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(46, 12)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(144, 43)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(46, 12)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(196, 43)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(46, 12)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(248, 43)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(46, 12)
        Me.Label32.TabIndex = 12
        Me.Label32.Text = "Label32"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Check調査屋根材５)
        Me.GroupBox9.Controls.Add(Me.Check調査屋根材４)
        Me.GroupBox9.Controls.Add(Me.Check調査屋根材３)
        Me.GroupBox9.Controls.Add(Me.Check調査屋根材２)
        Me.GroupBox9.Controls.Add(Me.Check調査屋根材１)
        Me.GroupBox9.Controls.Add(Me.Text調査屋根材)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 304)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(588, 45)
        Me.GroupBox9.TabIndex = 6
        Me.GroupBox9.Text = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'Check調査屋根材５
        '
        Me.Check調査屋根材５.AutoSize = True
        Me.Check調査屋根材５.Location = New System.Drawing.Point(6, 18)
        Me.Check調査屋根材５.Name = "Check調査屋根材５"
        Me.Check調査屋根材５.Size = New System.Drawing.Size(92, 16)
        Me.Check調査屋根材５.TabIndex = 0
        Me.Check調査屋根材５.Text = "調査屋根材５"
        Me.Check調査屋根材５.UseVisualStyleBackColor = True
        '
        'Check調査屋根材４
        '
        Me.Check調査屋根材４.AutoSize = True
        Me.Check調査屋根材４.Location = New System.Drawing.Point(104, 18)
        Me.Check調査屋根材４.Name = "Check調査屋根材４"
        Me.Check調査屋根材４.Size = New System.Drawing.Size(92, 16)
        Me.Check調査屋根材４.TabIndex = 1
        Me.Check調査屋根材４.Text = "調査屋根材４"
        Me.Check調査屋根材４.UseVisualStyleBackColor = True
        '
        'Check調査屋根材３
        '
        Me.Check調査屋根材３.AutoSize = True
        Me.Check調査屋根材３.Location = New System.Drawing.Point(202, 18)
        Me.Check調査屋根材３.Name = "Check調査屋根材３"
        Me.Check調査屋根材３.Size = New System.Drawing.Size(92, 16)
        Me.Check調査屋根材３.TabIndex = 2
        Me.Check調査屋根材３.Text = "調査屋根材３"
        Me.Check調査屋根材３.UseVisualStyleBackColor = True
        '
        'Check調査屋根材２
        '
        Me.Check調査屋根材２.AutoSize = True
        Me.Check調査屋根材２.Location = New System.Drawing.Point(300, 18)
        Me.Check調査屋根材２.Name = "Check調査屋根材２"
        Me.Check調査屋根材２.Size = New System.Drawing.Size(92, 16)
        Me.Check調査屋根材２.TabIndex = 3
        Me.Check調査屋根材２.Text = "調査屋根材２"
        Me.Check調査屋根材２.UseVisualStyleBackColor = True
        '
        'Check調査屋根材１
        '
        Me.Check調査屋根材１.AutoSize = True
        Me.Check調査屋根材１.Location = New System.Drawing.Point(398, 18)
        Me.Check調査屋根材１.Name = "Check調査屋根材１"
        Me.Check調査屋根材１.Size = New System.Drawing.Size(92, 16)
        Me.Check調査屋根材１.TabIndex = 4
        Me.Check調査屋根材１.Text = "調査屋根材１"
        Me.Check調査屋根材１.UseVisualStyleBackColor = True
        '
        'Text調査屋根材
        '
        Me.Text調査屋根材.Location = New System.Drawing.Point(496, 18)
        Me.Text調査屋根材.Name = "Text調査屋根材"
        Me.Text調査屋根材.Size = New System.Drawing.Size(80, 19)
        Me.Text調査屋根材.TabIndex = 5
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Check調査構造４)
        Me.GroupBox8.Controls.Add(Me.Check調査構造３)
        Me.GroupBox8.Controls.Add(Me.Check調査構造２)
        Me.GroupBox8.Controls.Add(Me.Check調査構造１)
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.Label51)
        Me.GroupBox8.Controls.Add(Me.Label50)
        Me.GroupBox8.Controls.Add(Me.Text調査階数地下)
        Me.GroupBox8.Controls.Add(Me.Text調査階数地上)
        Me.GroupBox8.Controls.Add(Me.Text調査構造特記)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 355)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(736, 70)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.Text = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'Check調査構造４
        '
        Me.Check調査構造４.AutoSize = True
        Me.Check調査構造４.Location = New System.Drawing.Point(6, 18)
        Me.Check調査構造４.Name = "Check調査構造４"
        Me.Check調査構造４.Size = New System.Drawing.Size(80, 16)
        Me.Check調査構造４.TabIndex = 0
        Me.Check調査構造４.Text = "調査構造４"
        Me.Check調査構造４.UseVisualStyleBackColor = True
        '
        'Check調査構造３
        '
        Me.Check調査構造３.AutoSize = True
        Me.Check調査構造３.Location = New System.Drawing.Point(92, 18)
        Me.Check調査構造３.Name = "Check調査構造３"
        Me.Check調査構造３.Size = New System.Drawing.Size(80, 16)
        Me.Check調査構造３.TabIndex = 1
        Me.Check調査構造３.Text = "調査構造３"
        Me.Check調査構造３.UseVisualStyleBackColor = True
        '
        'Check調査構造２
        '
        Me.Check調査構造２.AutoSize = True
        Me.Check調査構造２.Location = New System.Drawing.Point(178, 18)
        Me.Check調査構造２.Name = "Check調査構造２"
        Me.Check調査構造２.Size = New System.Drawing.Size(80, 16)
        Me.Check調査構造２.TabIndex = 2
        Me.Check調査構造２.Text = "調査構造２"
        Me.Check調査構造２.UseVisualStyleBackColor = True
        '
        'Check調査構造１
        '
        Me.Check調査構造１.AutoSize = True
        Me.Check調査構造１.Location = New System.Drawing.Point(264, 18)
        Me.Check調査構造１.Name = "Check調査構造１"
        Me.Check調査構造１.Size = New System.Drawing.Size(80, 16)
        Me.Check調査構造１.TabIndex = 3
        Me.Check調査構造１.Text = "調査構造１"
        Me.Check調査構造１.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(350, 18)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(46, 12)
        Me.Label53.TabIndex = 4
        Me.Label53.Text = "Label53"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(402, 18)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(46, 12)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Label52"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(454, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(46, 12)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Label51"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(506, 18)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(46, 12)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "Label50"
        '
        'Text調査階数地下
        '
        Me.Text調査階数地下.Location = New System.Drawing.Point(558, 18)
        Me.Text調査階数地下.Name = "Text調査階数地下"
        Me.Text調査階数地下.Size = New System.Drawing.Size(80, 19)
        Me.Text調査階数地下.TabIndex = 8
        '
        'Text調査階数地上
        '
        Me.Text調査階数地上.Location = New System.Drawing.Point(644, 18)
        Me.Text調査階数地上.Name = "Text調査階数地上"
        Me.Text調査階数地上.Size = New System.Drawing.Size(80, 19)
        Me.Text調査階数地上.TabIndex = 9
        '
        'Text調査構造特記
        '
        Me.Text調査構造特記.Location = New System.Drawing.Point(6, 43)
        Me.Text調査構造特記.Name = "Text調査構造特記"
        Me.Text調査構造特記.Size = New System.Drawing.Size(200, 19)
        Me.Text調査構造特記.TabIndex = 10
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label49)
        Me.GroupBox7.Controls.Add(Me.Label48)
        Me.GroupBox7.Controls.Add(Me.Label47)
        Me.GroupBox7.Controls.Add(Me.Label46)
        Me.GroupBox7.Controls.Add(Me.Text調査柱径)
        Me.GroupBox7.Controls.Add(Me.Text調査柱スパン)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 431)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(392, 45)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.Text = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 18)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(46, 12)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "Label49"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(58, 18)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(46, 12)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "Label48"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(110, 18)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(46, 12)
        Me.Label47.TabIndex = 2
        Me.Label47.Text = "Label47"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(162, 18)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(46, 12)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "Label46"
        '
        'Text調査柱径
        '
        Me.Text調査柱径.Location = New System.Drawing.Point(214, 18)
        Me.Text調査柱径.Name = "Text調査柱径"
        Me.Text調査柱径.Size = New System.Drawing.Size(80, 19)
        Me.Text調査柱径.TabIndex = 4
        '
        'Text調査柱スパン
        '
        Me.Text調査柱スパン.Location = New System.Drawing.Point(300, 18)
        Me.Text調査柱スパン.Name = "Text調査柱スパン"
        Me.Text調査柱スパン.Size = New System.Drawing.Size(80, 19)
        Me.Text調査柱スパン.TabIndex = 5
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Text調査竣工築年)
        Me.GroupBox6.Controls.Add(Me.Label調査竣工西暦年)
        Me.GroupBox6.Controls.Add(Me.Label44)
        Me.GroupBox6.Controls.Add(Me.Label43)
        Me.GroupBox6.Controls.Add(Me.Text調査竣工月)
        Me.GroupBox6.Controls.Add(Me.Text調査竣工年)
        Me.GroupBox6.Controls.Add(Me.Label42)
        Me.GroupBox6.Controls.Add(Me.Label41)
        Me.GroupBox6.Controls.Add(Me.Radio調査竣工平成)
        Me.GroupBox6.Controls.Add(Me.Radio調査竣工昭和)
        Me.GroupBox6.Controls.Add(Me.Radio調査竣工大正)
        Me.GroupBox6.Controls.Add(Me.Radio調査竣工明治)
        Me.GroupBox6.Controls.Add(Me.Radio調査竣工令和)
        Me.GroupBox6.Controls.Add(Me.Button築年数)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 482)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(670, 74)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.Text = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Text調査竣工築年
        '
        Me.Text調査竣工築年.Location = New System.Drawing.Point(6, 18)
        Me.Text調査竣工築年.Name = "Text調査竣工築年"
        Me.Text調査竣工築年.Size = New System.Drawing.Size(80, 19)
        Me.Text調査竣工築年.TabIndex = 0
        '
        'Label調査竣工西暦年
        '
        Me.Label調査竣工西暦年.AutoSize = True
        Me.Label調査竣工西暦年.Location = New System.Drawing.Point(92, 18)
        Me.Label調査竣工西暦年.Name = "Label調査竣工西暦年"
        Me.Label調査竣工西暦年.Size = New System.Drawing.Size(88, 12)
        Me.Label調査竣工西暦年.TabIndex = 1
        Me.Label調査竣工西暦年.Text = "調査竣工西暦年"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(186, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(46, 12)
        Me.Label44.TabIndex = 2
        Me.Label44.Text = "Label44"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(238, 18)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(46, 12)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Label43"
        '
        'Text調査竣工月
        '
        Me.Text調査竣工月.Location = New System.Drawing.Point(290, 18)
        Me.Text調査竣工月.Name = "Text調査竣工月"
        Me.Text調査竣工月.Size = New System.Drawing.Size(80, 19)
        Me.Text調査竣工月.TabIndex = 4
        Me.Text調査竣工月.Visible = False
        '
        'Text調査竣工年
        '
        Me.Text調査竣工年.Location = New System.Drawing.Point(376, 18)
        Me.Text調査竣工年.Name = "Text調査竣工年"
        Me.Text調査竣工年.Size = New System.Drawing.Size(80, 19)
        Me.Text調査竣工年.TabIndex = 5
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(462, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(46, 12)
        Me.Label42.TabIndex = 6
        Me.Label42.Text = "Label42"
        Me.Label42.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(514, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 12)
        Me.Label41.TabIndex = 7
        Me.Label41.Text = "Label41"
        '
        'Radio調査竣工平成
        '
        Me.Radio調査竣工平成.AutoSize = True
        Me.Radio調査竣工平成.Location = New System.Drawing.Point(566, 18)
        Me.Radio調査竣工平成.Name = "Radio調査竣工平成"
        Me.Radio調査竣工平成.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査竣工平成.TabIndex = 8
        Me.Radio調査竣工平成.Text = "調査竣工平成"
        Me.Radio調査竣工平成.UseVisualStyleBackColor = True
        '
        'Radio調査竣工昭和
        '
        Me.Radio調査竣工昭和.AutoSize = True
        Me.Radio調査竣工昭和.Location = New System.Drawing.Point(6, 43)
        Me.Radio調査竣工昭和.Name = "Radio調査竣工昭和"
        Me.Radio調査竣工昭和.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査竣工昭和.TabIndex = 9
        Me.Radio調査竣工昭和.Text = "調査竣工昭和"
        Me.Radio調査竣工昭和.UseVisualStyleBackColor = True
        '
        'Radio調査竣工大正
        '
        Me.Radio調査竣工大正.AutoSize = True
        Me.Radio調査竣工大正.Location = New System.Drawing.Point(104, 43)
        Me.Radio調査竣工大正.Name = "Radio調査竣工大正"
        Me.Radio調査竣工大正.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査竣工大正.TabIndex = 10
        Me.Radio調査竣工大正.Text = "調査竣工大正"
        Me.Radio調査竣工大正.UseVisualStyleBackColor = True
        '
        'Radio調査竣工明治
        '
        Me.Radio調査竣工明治.AutoSize = True
        Me.Radio調査竣工明治.Location = New System.Drawing.Point(202, 43)
        Me.Radio調査竣工明治.Name = "Radio調査竣工明治"
        Me.Radio調査竣工明治.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査竣工明治.TabIndex = 11
        Me.Radio調査竣工明治.Text = "調査竣工明治"
        Me.Radio調査竣工明治.UseVisualStyleBackColor = True
        '
        'Radio調査竣工令和
        '
        Me.Radio調査竣工令和.AutoSize = True
        Me.Radio調査竣工令和.Location = New System.Drawing.Point(300, 43)
        Me.Radio調査竣工令和.Name = "Radio調査竣工令和"
        Me.Radio調査竣工令和.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査竣工令和.TabIndex = 12
        Me.Radio調査竣工令和.Text = "調査竣工令和"
        Me.Radio調査竣工令和.UseVisualStyleBackColor = True
        '
        'Button築年数
        '
        Me.Button築年数.Location = New System.Drawing.Point(398, 43)
        Me.Button築年数.Name = "Button築年数"
        Me.Button築年数.Size = New System.Drawing.Size(75, 23)
        Me.Button築年数.TabIndex = 13
        Me.Button築年数.Text = "築年数"
        Me.Button築年数.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材７)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材６)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材５)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材４)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材３)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材２)
        Me.GroupBox16.Controls.Add(Me.Check調査外壁材１)
        Me.GroupBox16.Controls.Add(Me.Text調査外壁材)
        Me.GroupBox16.Location = New System.Drawing.Point(3, 562)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(698, 67)
        Me.GroupBox16.TabIndex = 10
        Me.GroupBox16.Text = "GroupBox16"
        Me.GroupBox16.TabStop = False
        '
        'Check調査外壁材７
        '
        Me.Check調査外壁材７.AutoSize = True
        Me.Check調査外壁材７.Location = New System.Drawing.Point(6, 18)
        Me.Check調査外壁材７.Name = "Check調査外壁材７"
        Me.Check調査外壁材７.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材７.TabIndex = 0
        Me.Check調査外壁材７.Text = "調査外壁材７"
        Me.Check調査外壁材７.UseVisualStyleBackColor = True
        '
        'Check調査外壁材６
        '
        Me.Check調査外壁材６.AutoSize = True
        Me.Check調査外壁材６.Location = New System.Drawing.Point(104, 18)
        Me.Check調査外壁材６.Name = "Check調査外壁材６"
        Me.Check調査外壁材６.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材６.TabIndex = 1
        Me.Check調査外壁材６.Text = "調査外壁材６"
        Me.Check調査外壁材６.UseVisualStyleBackColor = True
        '
        'Check調査外壁材５
        '
        Me.Check調査外壁材５.AutoSize = True
        Me.Check調査外壁材５.Location = New System.Drawing.Point(202, 18)
        Me.Check調査外壁材５.Name = "Check調査外壁材５"
        Me.Check調査外壁材５.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材５.TabIndex = 2
        Me.Check調査外壁材５.Text = "調査外壁材５"
        Me.Check調査外壁材５.UseVisualStyleBackColor = True
        '
        'Check調査外壁材４
        '
        Me.Check調査外壁材４.AutoSize = True
        Me.Check調査外壁材４.Location = New System.Drawing.Point(300, 18)
        Me.Check調査外壁材４.Name = "Check調査外壁材４"
        Me.Check調査外壁材４.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材４.TabIndex = 3
        Me.Check調査外壁材４.Text = "調査外壁材４"
        Me.Check調査外壁材４.UseVisualStyleBackColor = True
        '
        'Check調査外壁材３
        '
        Me.Check調査外壁材３.AutoSize = True
        Me.Check調査外壁材３.Location = New System.Drawing.Point(398, 18)
        Me.Check調査外壁材３.Name = "Check調査外壁材３"
        Me.Check調査外壁材３.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材３.TabIndex = 4
        Me.Check調査外壁材３.Text = "調査外壁材３"
        Me.Check調査外壁材３.UseVisualStyleBackColor = True
        '
        'Check調査外壁材２
        '
        Me.Check調査外壁材２.AutoSize = True
        Me.Check調査外壁材２.Location = New System.Drawing.Point(496, 18)
        Me.Check調査外壁材２.Name = "Check調査外壁材２"
        Me.Check調査外壁材２.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材２.TabIndex = 5
        Me.Check調査外壁材２.Text = "調査外壁材２"
        Me.Check調査外壁材２.UseVisualStyleBackColor = True
        '
        'Check調査外壁材１
        '
        Me.Check調査外壁材１.AutoSize = True
        Me.Check調査外壁材１.Location = New System.Drawing.Point(594, 18)
        Me.Check調査外壁材１.Name = "Check調査外壁材１"
        Me.Check調査外壁材１.Size = New System.Drawing.Size(92, 16)
        Me.Check調査外壁材１.TabIndex = 6
        Me.Check調査外壁材１.Text = "調査外壁材１"
        Me.Check調査外壁材１.UseVisualStyleBackColor = True
        '
        'Text調査外壁材
        '
        Me.Text調査外壁材.Location = New System.Drawing.Point(6, 40)
        Me.Text調査外壁材.Name = "Text調査外壁材"
        Me.Text調査外壁材.Size = New System.Drawing.Size(80, 19)
        Me.Text調査外壁材.TabIndex = 7
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Text調査１階小屋)
        Me.GroupBox15.Controls.Add(Me.Text調査２階小屋)
        Me.GroupBox15.Controls.Add(Me.Text調査３階小屋)
        Me.GroupBox15.Controls.Add(Me.Text調査延べ床)
        Me.GroupBox15.Controls.Add(Me.Text調査地階床)
        Me.GroupBox15.Controls.Add(Me.Text調査１階床)
        Me.GroupBox15.Controls.Add(Me.Text調査２階床)
        Me.GroupBox15.Controls.Add(Me.Text調査３階床)
        Me.GroupBox15.Controls.Add(Me.Label59)
        Me.GroupBox15.Controls.Add(Me.Label58)
        Me.GroupBox15.Controls.Add(Me.Label57)
        Me.GroupBox15.Controls.Add(Me.Label56)
        Me.GroupBox15.Controls.Add(Me.Label55)
        Me.GroupBox15.Controls.Add(Me.Label54)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 635)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(752, 63)
        Me.GroupBox15.TabIndex = 11
        Me.GroupBox15.Text = "GroupBox15"
        Me.GroupBox15.TabStop = False
        '
        'Text調査１階小屋
        '
        Me.Text調査１階小屋.Location = New System.Drawing.Point(6, 18)
        Me.Text調査１階小屋.Name = "Text調査１階小屋"
        Me.Text調査１階小屋.Size = New System.Drawing.Size(80, 19)
        Me.Text調査１階小屋.TabIndex = 0
        '
        'Text調査２階小屋
        '
        Me.Text調査２階小屋.Location = New System.Drawing.Point(92, 18)
        Me.Text調査２階小屋.Name = "Text調査２階小屋"
        Me.Text調査２階小屋.Size = New System.Drawing.Size(80, 19)
        Me.Text調査２階小屋.TabIndex = 1
        '
        'Text調査３階小屋
        '
        Me.Text調査３階小屋.Location = New System.Drawing.Point(178, 18)
        Me.Text調査３階小屋.Name = "Text調査３階小屋"
        Me.Text調査３階小屋.Size = New System.Drawing.Size(80, 19)
        Me.Text調査３階小屋.TabIndex = 2
        '
        'Text調査延べ床
        '
        Me.Text調査延べ床.Location = New System.Drawing.Point(264, 18)
        Me.Text調査延べ床.Name = "Text調査延べ床"
        Me.Text調査延べ床.Size = New System.Drawing.Size(80, 19)
        Me.Text調査延べ床.TabIndex = 3
        '
        'Text調査地階床
        '
        Me.Text調査地階床.Location = New System.Drawing.Point(350, 18)
        Me.Text調査地階床.Name = "Text調査地階床"
        Me.Text調査地階床.Size = New System.Drawing.Size(80, 19)
        Me.Text調査地階床.TabIndex = 4
        '
        'Text調査１階床
        '
        Me.Text調査１階床.Location = New System.Drawing.Point(436, 18)
        Me.Text調査１階床.Name = "Text調査１階床"
        Me.Text調査１階床.Size = New System.Drawing.Size(80, 19)
        Me.Text調査１階床.TabIndex = 5
        '
        'Text調査２階床
        '
        Me.Text調査２階床.Location = New System.Drawing.Point(522, 18)
        Me.Text調査２階床.Name = "Text調査２階床"
        Me.Text調査２階床.Size = New System.Drawing.Size(80, 19)
        Me.Text調査２階床.TabIndex = 6
        '
        'Text調査３階床
        '
        Me.Text調査３階床.Location = New System.Drawing.Point(608, 18)
        Me.Text調査３階床.Name = "Text調査３階床"
        Me.Text調査３階床.Size = New System.Drawing.Size(80, 19)
        Me.Text調査３階床.TabIndex = 7
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(694, 18)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(46, 12)
        Me.Label59.TabIndex = 8
        Me.Label59.Text = "Label59"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(6, 43)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(46, 12)
        Me.Label58.TabIndex = 9
        Me.Label58.Text = "Label58"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(58, 43)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(46, 12)
        Me.Label57.TabIndex = 10
        Me.Label57.Text = "Label57"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(110, 43)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(46, 12)
        Me.Label56.TabIndex = 11
        Me.Label56.Text = "Label56"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(162, 43)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(46, 12)
        Me.Label55.TabIndex = 12
        Me.Label55.Text = "Label55"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(214, 43)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(46, 12)
        Me.Label54.TabIndex = 13
        Me.Label54.Text = "Label54"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Radio調査小屋裏２)
        Me.GroupBox14.Controls.Add(Me.Radio調査小屋裏１)
        Me.GroupBox14.Controls.Add(Me.Check調査露出躯３)
        Me.GroupBox14.Controls.Add(Me.Check調査露出躯２)
        Me.GroupBox14.Controls.Add(Me.Check調査露出躯１)
        Me.GroupBox14.Controls.Add(Me.Check調査樋材３)
        Me.GroupBox14.Controls.Add(Me.Check調査樋材２)
        Me.GroupBox14.Controls.Add(Me.Check調査樋材１)
        Me.GroupBox14.Controls.Add(Me.Text調査樋材)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 704)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(760, 67)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.Text = "GroupBox14"
        Me.GroupBox14.TabStop = False
        '
        'Radio調査小屋裏２
        '
        Me.Radio調査小屋裏２.AutoSize = True
        Me.Radio調査小屋裏２.Location = New System.Drawing.Point(6, 18)
        Me.Radio調査小屋裏２.Name = "Radio調査小屋裏２"
        Me.Radio調査小屋裏２.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査小屋裏２.TabIndex = 0
        Me.Radio調査小屋裏２.Text = "調査小屋裏２"
        Me.Radio調査小屋裏２.UseVisualStyleBackColor = True
        '
        'Radio調査小屋裏１
        '
        Me.Radio調査小屋裏１.AutoSize = True
        Me.Radio調査小屋裏１.Location = New System.Drawing.Point(104, 18)
        Me.Radio調査小屋裏１.Name = "Radio調査小屋裏１"
        Me.Radio調査小屋裏１.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査小屋裏１.TabIndex = 1
        Me.Radio調査小屋裏１.Text = "調査小屋裏１"
        Me.Radio調査小屋裏１.UseVisualStyleBackColor = True
        '
        'Check調査露出躯３
        '
        Me.Check調査露出躯３.AutoSize = True
        Me.Check調査露出躯３.Location = New System.Drawing.Point(202, 18)
        Me.Check調査露出躯３.Name = "Check調査露出躯３"
        Me.Check調査露出躯３.Size = New System.Drawing.Size(92, 16)
        Me.Check調査露出躯３.TabIndex = 2
        Me.Check調査露出躯３.Text = "調査露出躯３"
        Me.Check調査露出躯３.UseVisualStyleBackColor = True
        '
        'Check調査露出躯２
        '
        Me.Check調査露出躯２.AutoSize = True
        Me.Check調査露出躯２.Location = New System.Drawing.Point(300, 18)
        Me.Check調査露出躯２.Name = "Check調査露出躯２"
        Me.Check調査露出躯２.Size = New System.Drawing.Size(92, 16)
        Me.Check調査露出躯２.TabIndex = 3
        Me.Check調査露出躯２.Text = "調査露出躯２"
        Me.Check調査露出躯２.UseVisualStyleBackColor = True
        '
        'Check調査露出躯１
        '
        Me.Check調査露出躯１.AutoSize = True
        Me.Check調査露出躯１.Location = New System.Drawing.Point(398, 18)
        Me.Check調査露出躯１.Name = "Check調査露出躯１"
        Me.Check調査露出躯１.Size = New System.Drawing.Size(92, 16)
        Me.Check調査露出躯１.TabIndex = 4
        Me.Check調査露出躯１.Text = "調査露出躯１"
        Me.Check調査露出躯１.UseVisualStyleBackColor = True
        '
        'Check調査樋材３
        '
        Me.Check調査樋材３.AutoSize = True
        Me.Check調査樋材３.Location = New System.Drawing.Point(496, 18)
        Me.Check調査樋材３.Name = "Check調査樋材３"
        Me.Check調査樋材３.Size = New System.Drawing.Size(80, 16)
        Me.Check調査樋材３.TabIndex = 5
        Me.Check調査樋材３.Text = "調査樋材３"
        Me.Check調査樋材３.UseVisualStyleBackColor = True
        '
        'Check調査樋材２
        '
        Me.Check調査樋材２.AutoSize = True
        Me.Check調査樋材２.Location = New System.Drawing.Point(582, 18)
        Me.Check調査樋材２.Name = "Check調査樋材２"
        Me.Check調査樋材２.Size = New System.Drawing.Size(80, 16)
        Me.Check調査樋材２.TabIndex = 6
        Me.Check調査樋材２.Text = "調査樋材２"
        Me.Check調査樋材２.UseVisualStyleBackColor = True
        '
        'Check調査樋材１
        '
        Me.Check調査樋材１.AutoSize = True
        Me.Check調査樋材１.Location = New System.Drawing.Point(668, 18)
        Me.Check調査樋材１.Name = "Check調査樋材１"
        Me.Check調査樋材１.Size = New System.Drawing.Size(80, 16)
        Me.Check調査樋材１.TabIndex = 7
        Me.Check調査樋材１.Text = "調査樋材１"
        Me.Check調査樋材１.UseVisualStyleBackColor = True
        '
        'Text調査樋材
        '
        Me.Text調査樋材.Location = New System.Drawing.Point(6, 40)
        Me.Text調査樋材.Name = "Text調査樋材"
        Me.Text調査樋材.Size = New System.Drawing.Size(80, 19)
        Me.Text調査樋材.TabIndex = 8
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Text調査備考)
        Me.GroupBox25.Controls.Add(Me.Text調査吹抜縦)
        Me.GroupBox25.Controls.Add(Me.Text調査吹抜横)
        Me.GroupBox25.Controls.Add(Me.RadioAtrium1)
        Me.GroupBox25.Controls.Add(Me.RadioAtrium2)
        Me.GroupBox25.Controls.Add(Me.Label89)
        Me.GroupBox25.Controls.Add(Me.Label90)
        Me.GroupBox25.Controls.Add(Me.Label91)
        Me.GroupBox25.Controls.Add(Me.Label92)
        Me.GroupBox25.Location = New System.Drawing.Point(3, 777)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(730, 84)
        Me.GroupBox25.TabIndex = 13
        Me.GroupBox25.Text = "GroupBox25"
        Me.GroupBox25.TabStop = False
        '
        'Text調査備考
        '
        Me.Text調査備考.Location = New System.Drawing.Point(6, 18)
        Me.Text調査備考.Multiline = True
        Me.Text調査備考.Name = "Text調査備考"
        Me.Text調査備考.Size = New System.Drawing.Size(300, 40)
        Me.Text調査備考.TabIndex = 0
        '
        'Text調査吹抜縦
        '
        Me.Text調査吹抜縦.Location = New System.Drawing.Point(312, 18)
        Me.Text調査吹抜縦.Name = "Text調査吹抜縦"
        Me.Text調査吹抜縦.Size = New System.Drawing.Size(80, 19)
        Me.Text調査吹抜縦.TabIndex = 1
        '
        'Text調査吹抜横
        '
        Me.Text調査吹抜横.Location = New System.Drawing.Point(398, 18)
        Me.Text調査吹抜横.Name = "Text調査吹抜横"
        Me.Text調査吹抜横.Size = New System.Drawing.Size(80, 19)
        Me.Text調査吹抜横.TabIndex = 2
        '
        'RadioAtrium1
        '
        Me.RadioAtrium1.AutoSize = False
        Me.RadioAtrium1.Location = New System.Drawing.Point(484, 18)
        Me.RadioAtrium1.Name = "RadioAtrium1"
        Me.RadioAtrium1.Size = New System.Drawing.Size(62, 16)
        Me.RadioAtrium1.TabIndex = 3
        Me.RadioAtrium1.Text = "Atrium1"
        Me.RadioAtrium1.UseVisualStyleBackColor = True
        '
        'RadioAtrium2
        '
        Me.RadioAtrium2.AutoSize = False
        Me.RadioAtrium2.Location = New System.Drawing.Point(552, 18)
        Me.RadioAtrium2.Name = "RadioAtrium2"
        Me.RadioAtrium2.Size = New System.Drawing.Size(62, 16)
        Me.RadioAtrium2.TabIndex = 4
        Me.RadioAtrium2.Text = "Atrium2"
        Me.RadioAtrium2.UseVisualStyleBackColor = True
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(620, 18)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(46, 12)
        Me.Label89.TabIndex = 5
        Me.Label89.Text = "Label89"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(672, 18)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(46, 12)
        Me.Label90.TabIndex = 6
        Me.Label90.Text = "Label90"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(6, 64)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(46, 12)
        Me.Label91.TabIndex = 7
        Me.Label91.Text = "Label91"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(58, 64)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(46, 12)
        Me.Label92.TabIndex = 8
        Me.Label92.Text = "Label92"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.PublicLoanRadio2)
        Me.GroupBox24.Controls.Add(Me.PublicLoanRadio1)
        Me.GroupBox24.Controls.Add(Me.DisasterCheck2)
        Me.GroupBox24.Controls.Add(Me.DisasterCheck1)
        Me.GroupBox24.Location = New System.Drawing.Point(3, 867)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(476, 42)
        Me.GroupBox24.TabIndex = 14
        Me.GroupBox24.Text = "GroupBox24"
        Me.GroupBox24.TabStop = False
        '
        'PublicLoanRadio2
        '
        Me.PublicLoanRadio2.AutoSize = False
        Me.PublicLoanRadio2.Location = New System.Drawing.Point(6, 18)
        Me.PublicLoanRadio2.Name = "PublicLoanRadio2"
        Me.PublicLoanRadio2.Size = New System.Drawing.Size(116, 16)
        Me.PublicLoanRadio2.TabIndex = 0
        Me.PublicLoanRadio2.Text = "PublicLoanRadio2"
        Me.PublicLoanRadio2.UseVisualStyleBackColor = True
        '
        'PublicLoanRadio1
        '
        Me.PublicLoanRadio1.AutoSize = False
        Me.PublicLoanRadio1.Location = New System.Drawing.Point(128, 18)
        Me.PublicLoanRadio1.Name = "PublicLoanRadio1"
        Me.PublicLoanRadio1.Size = New System.Drawing.Size(116, 16)
        Me.PublicLoanRadio1.TabIndex = 1
        Me.PublicLoanRadio1.Text = "PublicLoanRadio1"
        Me.PublicLoanRadio1.UseVisualStyleBackColor = True
        '
        'DisasterCheck2
        '
        Me.DisasterCheck2.AutoSize = False
        Me.DisasterCheck2.Location = New System.Drawing.Point(250, 18)
        Me.DisasterCheck2.Name = "DisasterCheck2"
        Me.DisasterCheck2.Size = New System.Drawing.Size(104, 16)
        Me.DisasterCheck2.TabIndex = 2
        Me.DisasterCheck2.Text = "DisasterCheck2"
        Me.DisasterCheck2.UseVisualStyleBackColor = True
        '
        'DisasterCheck1
        '
        Me.DisasterCheck1.AutoSize = True
        Me.DisasterCheck1.Location = New System.Drawing.Point(360, 18)
        Me.DisasterCheck1.Name = "DisasterCheck1"
        Me.DisasterCheck1.Size = New System.Drawing.Size(104, 16)
        Me.DisasterCheck1.TabIndex = 3
        Me.DisasterCheck1.Text = "DisasterCheck1"
        Me.DisasterCheck1.UseVisualStyleBackColor = True
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.DrawingPresenceRadio5)
        Me.GroupBox23.Controls.Add(Me.DrawingPresenceRadio4)
        Me.GroupBox23.Controls.Add(Me.DrawingPresenceRadio3)
        Me.GroupBox23.Controls.Add(Me.DrawingPresenceRadio2)
        Me.GroupBox23.Controls.Add(Me.DrawingPresenceRadio1)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck6)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck5)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck4)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck3)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck2)
        Me.GroupBox23.Controls.Add(Me.DrawingCheck1)
        Me.GroupBox23.Location = New System.Drawing.Point(3, 915)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(684, 86)
        Me.GroupBox23.TabIndex = 15
        Me.GroupBox23.Text = "GroupBox23"
        Me.GroupBox23.TabStop = False
        '
        'DrawingPresenceRadio5
        '
        Me.DrawingPresenceRadio5.AutoSize = False
        Me.DrawingPresenceRadio5.Location = New System.Drawing.Point(6, 18)
        Me.DrawingPresenceRadio5.Name = "DrawingPresenceRadio5"
        Me.DrawingPresenceRadio5.Size = New System.Drawing.Size(146, 16)
        Me.DrawingPresenceRadio5.TabIndex = 0
        Me.DrawingPresenceRadio5.Text = "DrawingPresenceRadio5"
        Me.DrawingPresenceRadio5.UseVisualStyleBackColor = True
        '
        'DrawingPresenceRadio4
        '
        Me.DrawingPresenceRadio4.AutoSize = False
        Me.DrawingPresenceRadio4.Location = New System.Drawing.Point(158, 18)
        Me.DrawingPresenceRadio4.Name = "DrawingPresenceRadio4"
        Me.DrawingPresenceRadio4.Size = New System.Drawing.Size(146, 16)
        Me.DrawingPresenceRadio4.TabIndex = 1
        Me.DrawingPresenceRadio4.Text = "DrawingPresenceRadio4"
        Me.DrawingPresenceRadio4.UseVisualStyleBackColor = True
        '
        'DrawingPresenceRadio3
        '
        Me.DrawingPresenceRadio3.AutoSize = False
        Me.DrawingPresenceRadio3.Location = New System.Drawing.Point(310, 18)
        Me.DrawingPresenceRadio3.Name = "DrawingPresenceRadio3"
        Me.DrawingPresenceRadio3.Size = New System.Drawing.Size(146, 16)
        Me.DrawingPresenceRadio3.TabIndex = 2
        Me.DrawingPresenceRadio3.Text = "DrawingPresenceRadio3"
        Me.DrawingPresenceRadio3.UseVisualStyleBackColor = True
        '
        'DrawingPresenceRadio2
        '
        Me.DrawingPresenceRadio2.AutoSize = True
        Me.DrawingPresenceRadio2.Location = New System.Drawing.Point(462, 18)
        Me.DrawingPresenceRadio2.Name = "DrawingPresenceRadio2"
        Me.DrawingPresenceRadio2.Size = New System.Drawing.Size(146, 16)
        Me.DrawingPresenceRadio2.TabIndex = 3
        Me.DrawingPresenceRadio2.Text = "DrawingPresenceRadio2"
        Me.DrawingPresenceRadio2.UseVisualStyleBackColor = True
        '
        'DrawingPresenceRadio1
        '
        Me.DrawingPresenceRadio1.AutoSize = False
        Me.DrawingPresenceRadio1.Location = New System.Drawing.Point(6, 40)
        Me.DrawingPresenceRadio1.Name = "DrawingPresenceRadio1"
        Me.DrawingPresenceRadio1.Size = New System.Drawing.Size(146, 16)
        Me.DrawingPresenceRadio1.TabIndex = 4
        Me.DrawingPresenceRadio1.Text = "DrawingPresenceRadio1"
        Me.DrawingPresenceRadio1.UseVisualStyleBackColor = True
        '
        'DrawingCheck6
        '
        Me.DrawingCheck6.AutoSize = False
        Me.DrawingCheck6.Location = New System.Drawing.Point(158, 40)
        Me.DrawingCheck6.Name = "DrawingCheck6"
        Me.DrawingCheck6.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck6.TabIndex = 5
        Me.DrawingCheck6.Text = "DrawingCheck6"
        Me.DrawingCheck6.UseVisualStyleBackColor = True
        '
        'DrawingCheck5
        '
        Me.DrawingCheck5.AutoSize = False
        Me.DrawingCheck5.Location = New System.Drawing.Point(262, 40)
        Me.DrawingCheck5.Name = "DrawingCheck5"
        Me.DrawingCheck5.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck5.TabIndex = 6
        Me.DrawingCheck5.Text = "DrawingCheck5"
        Me.DrawingCheck5.UseVisualStyleBackColor = True
        '
        'DrawingCheck4
        '
        Me.DrawingCheck4.AutoSize = False
        Me.DrawingCheck4.Location = New System.Drawing.Point(366, 40)
        Me.DrawingCheck4.Name = "DrawingCheck4"
        Me.DrawingCheck4.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck4.TabIndex = 7
        Me.DrawingCheck4.Text = "DrawingCheck4"
        Me.DrawingCheck4.UseVisualStyleBackColor = True
        '
        'DrawingCheck3
        '
        Me.DrawingCheck3.AutoSize = False
        Me.DrawingCheck3.Location = New System.Drawing.Point(470, 40)
        Me.DrawingCheck3.Name = "DrawingCheck3"
        Me.DrawingCheck3.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck3.TabIndex = 8
        Me.DrawingCheck3.Text = "DrawingCheck3"
        Me.DrawingCheck3.UseVisualStyleBackColor = True
        '
        'DrawingCheck2
        '
        Me.DrawingCheck2.AutoSize = True
        Me.DrawingCheck2.Location = New System.Drawing.Point(574, 40)
        Me.DrawingCheck2.Name = "DrawingCheck2"
        Me.DrawingCheck2.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck2.TabIndex = 9
        Me.DrawingCheck2.Text = "DrawingCheck2"
        Me.DrawingCheck2.UseVisualStyleBackColor = True
        '
        'DrawingCheck1
        '
        Me.DrawingCheck1.AutoSize = True
        Me.DrawingCheck1.Location = New System.Drawing.Point(6, 62)
        Me.DrawingCheck1.Name = "DrawingCheck1"
        Me.DrawingCheck1.Size = New System.Drawing.Size(98, 16)
        Me.DrawingCheck1.TabIndex = 10
        Me.DrawingCheck1.Text = "DrawingCheck1"
        Me.DrawingCheck1.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label61)
        Me.GroupBox22.Controls.Add(Me.Label60)
        Me.GroupBox22.Controls.Add(Me.Text調査短辺スパン)
        Me.GroupBox22.Controls.Add(Me.ShortSpanRadio3)
        Me.GroupBox22.Controls.Add(Me.ShortSpanRadio2)
        Me.GroupBox22.Controls.Add(Me.ShortSpanRadio1)
        Me.GroupBox22.Controls.Add(Me.Button調査診断面)
        Me.GroupBox22.Controls.Add(Me.Button調査小屋面)
        Me.GroupBox22.Controls.Add(Me.Button短辺割増１)
        Me.GroupBox22.Location = New System.Drawing.Point(3, 1007)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(712, 78)
        Me.GroupBox22.TabIndex = 16
        Me.GroupBox22.Text = "GroupBox22"
        Me.GroupBox22.TabStop = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(6, 18)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(46, 12)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "Label61"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(58, 18)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(46, 12)
        Me.Label60.TabIndex = 1
        Me.Label60.Text = "Label60"
        '
        'Text調査短辺スパン
        '
        Me.Text調査短辺スパン.Location = New System.Drawing.Point(110, 18)
        Me.Text調査短辺スパン.Name = "Text調査短辺スパン"
        Me.Text調査短辺スパン.Size = New System.Drawing.Size(80, 19)
        Me.Text調査短辺スパン.TabIndex = 2
        '
        'ShortSpanRadio3
        '
        Me.ShortSpanRadio3.AutoSize = False
        Me.ShortSpanRadio3.Location = New System.Drawing.Point(196, 18)
        Me.ShortSpanRadio3.Name = "ShortSpanRadio3"
        Me.ShortSpanRadio3.Size = New System.Drawing.Size(110, 16)
        Me.ShortSpanRadio3.TabIndex = 3
        Me.ShortSpanRadio3.Text = "ShortSpanRadio3"
        Me.ShortSpanRadio3.UseVisualStyleBackColor = True
        '
        'ShortSpanRadio2
        '
        Me.ShortSpanRadio2.AutoSize = False
        Me.ShortSpanRadio2.Location = New System.Drawing.Point(312, 18)
        Me.ShortSpanRadio2.Name = "ShortSpanRadio2"
        Me.ShortSpanRadio2.Size = New System.Drawing.Size(110, 16)
        Me.ShortSpanRadio2.TabIndex = 4
        Me.ShortSpanRadio2.Text = "ShortSpanRadio2"
        Me.ShortSpanRadio2.UseVisualStyleBackColor = True
        '
        'ShortSpanRadio1
        '
        Me.ShortSpanRadio1.AutoSize = False
        Me.ShortSpanRadio1.Location = New System.Drawing.Point(428, 18)
        Me.ShortSpanRadio1.Name = "ShortSpanRadio1"
        Me.ShortSpanRadio1.Size = New System.Drawing.Size(110, 16)
        Me.ShortSpanRadio1.TabIndex = 5
        Me.ShortSpanRadio1.Text = "ShortSpanRadio1"
        Me.ShortSpanRadio1.UseVisualStyleBackColor = True
        '
        'Button調査診断面
        '
        Me.Button調査診断面.Location = New System.Drawing.Point(544, 18)
        Me.Button調査診断面.Name = "Button調査診断面"
        Me.Button調査診断面.Size = New System.Drawing.Size(75, 23)
        Me.Button調査診断面.TabIndex = 6
        Me.Button調査診断面.Text = "調査診断面"
        Me.Button調査診断面.UseVisualStyleBackColor = True
        '
        'Button調査小屋面
        '
        Me.Button調査小屋面.Location = New System.Drawing.Point(625, 18)
        Me.Button調査小屋面.Name = "Button調査小屋面"
        Me.Button調査小屋面.Size = New System.Drawing.Size(75, 23)
        Me.Button調査小屋面.TabIndex = 7
        Me.Button調査小屋面.Text = "調査小屋面"
        Me.Button調査小屋面.UseVisualStyleBackColor = True
        '
        'Button短辺割増１
        '
        Me.Button短辺割増１.Location = New System.Drawing.Point(6, 47)
        Me.Button短辺割増１.Name = "Button短辺割増１"
        Me.Button短辺割増１.Size = New System.Drawing.Size(75, 23)
        Me.Button短辺割増１.TabIndex = 8
        Me.Button短辺割増１.Tag = "1"
        Me.Button短辺割増１.Text = "短辺割増１"
        Me.Button短辺割増１.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label66)
        Me.GroupBox17.Controls.Add(Me.Text調査工事特記)
        Me.GroupBox17.Controls.Add(Me.Label65)
        Me.GroupBox17.Controls.Add(Me.Label64)
        Me.GroupBox17.Controls.Add(Me.Label63)
        Me.GroupBox17.Controls.Add(Me.Label62)
        Me.GroupBox17.Location = New System.Drawing.Point(3, 1091)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(578, 66)
        Me.GroupBox17.TabIndex = 17
        Me.GroupBox17.Text = "GroupBox17"
        Me.GroupBox17.TabStop = False
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(6, 18)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(46, 12)
        Me.Label66.TabIndex = 0
        Me.Label66.Text = "Label66"
        '
        'Text調査工事特記
        '
        Me.Text調査工事特記.Location = New System.Drawing.Point(58, 18)
        Me.Text調査工事特記.Multiline = True
        Me.Text調査工事特記.Name = "Text調査工事特記"
        Me.Text調査工事特記.Size = New System.Drawing.Size(300, 40)
        Me.Text調査工事特記.TabIndex = 1
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(364, 18)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(46, 12)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "Label65"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(416, 18)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(46, 12)
        Me.Label64.TabIndex = 3
        Me.Label64.Text = "Label64"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(468, 18)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(46, 12)
        Me.Label63.TabIndex = 4
        Me.Label63.Text = "Label63"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(520, 18)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(46, 12)
        Me.Label62.TabIndex = 5
        Me.Label62.Text = "Label62"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Radio調査工事４２)
        Me.GroupBox21.Controls.Add(Me.Radio調査工事４１)
        Me.GroupBox21.Controls.Add(Me.Text調査工事内容４)
        Me.GroupBox21.Controls.Add(Me.Text調査工事施工４)
        Me.GroupBox21.Controls.Add(Me.Text調査工事種別４)
        Me.GroupBox21.Location = New System.Drawing.Point(3, 1163)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(466, 45)
        Me.GroupBox21.TabIndex = 18
        Me.GroupBox21.Text = "GroupBox21"
        Me.GroupBox21.TabStop = False
        '
        'Radio調査工事４２
        '
        Me.Radio調査工事４２.AutoSize = True
        Me.Radio調査工事４２.Location = New System.Drawing.Point(6, 18)
        Me.Radio調査工事４２.Name = "Radio調査工事４２"
        Me.Radio調査工事４２.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査工事４２.TabIndex = 0
        Me.Radio調査工事４２.Text = "調査工事４２"
        Me.Radio調査工事４２.UseVisualStyleBackColor = True
        '
        'Radio調査工事４１
        '
        Me.Radio調査工事４１.AutoSize = True
        Me.Radio調査工事４１.Location = New System.Drawing.Point(104, 18)
        Me.Radio調査工事４１.Name = "Radio調査工事４１"
        Me.Radio調査工事４１.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査工事４１.TabIndex = 1
        Me.Radio調査工事４１.Text = "調査工事４１"
        Me.Radio調査工事４１.UseVisualStyleBackColor = True
        '
        'Text調査工事内容４
        '
        Me.Text調査工事内容４.Location = New System.Drawing.Point(202, 18)
        Me.Text調査工事内容４.Name = "Text調査工事内容４"
        Me.Text調査工事内容４.Size = New System.Drawing.Size(80, 19)
        Me.Text調査工事内容４.TabIndex = 2
        '
        'Text調査工事施工４
        '
        Me.Text調査工事施工４.Location = New System.Drawing.Point(288, 18)
        Me.Text調査工事施工４.Name = "Text調査工事施工４"
        Me.Text調査工事施工４.Size = New System.Drawing.Size(80, 19)
        Me.Text調査工事施工４.TabIndex = 3
        '
        'Text調査工事種別４
        '
        Me.Text調査工事種別４.Location = New System.Drawing.Point(374, 18)
        Me.Text調査工事種別４.Name = "Text調査工事種別４"
        Me.Text調査工事種別４.Size = New System.Drawing.Size(80, 19)
        Me.Text調査工事種別４.TabIndex = 4
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Radio調査工事３２)
        Me.GroupBox20.Controls.Add(Me.Radio調査工事３１)
        Me.GroupBox20.Controls.Add(Me.Text調査工事内容３)
        Me.GroupBox20.Controls.Add(Me.SurveyWorkExecution3Text)
        Me.GroupBox20.Controls.Add(Me.SurveyWorkType3Text)
        Me.GroupBox20.Location = New System.Drawing.Point(3, 1214)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(466, 45)
        Me.GroupBox20.TabIndex = 19
        Me.GroupBox20.Text = "GroupBox20"
        Me.GroupBox20.TabStop = False
        '
        'Radio調査工事３２
        '
        Me.Radio調査工事３２.AutoSize = True
        Me.Radio調査工事３２.Location = New System.Drawing.Point(6, 18)
        Me.Radio調査工事３２.Name = "Radio調査工事３２"
        Me.Radio調査工事３２.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査工事３２.TabIndex = 0
        Me.Radio調査工事３２.Text = "調査工事３２"
        Me.Radio調査工事３２.UseVisualStyleBackColor = True
        '
        'Radio調査工事３１
        '
        Me.Radio調査工事３１.AutoSize = True
        Me.Radio調査工事３１.Location = New System.Drawing.Point(104, 18)
        Me.Radio調査工事３１.Name = "Radio調査工事３１"
        Me.Radio調査工事３１.Size = New System.Drawing.Size(92, 16)
        Me.Radio調査工事３１.TabIndex = 1
        Me.Radio調査工事３１.Text = "調査工事３１"
        Me.Radio調査工事３１.UseVisualStyleBackColor = True
        '
        'Text調査工事内容３
        '
        Me.Text調査工事内容３.Location = New System.Drawing.Point(202, 18)
        Me.Text調査工事内容３.Name = "Text調査工事内容３"
        Me.Text調査工事内容３.Size = New System.Drawing.Size(80, 19)
        Me.Text調査工事内容３.TabIndex = 2
        '
        'SurveyWorkExecution3Text
        '
        Me.SurveyWorkExecution3Text.Location = New System.Drawing.Point(288, 18)
        Me.SurveyWorkExecution3Text.Name = "SurveyWorkExecution3Text"
        Me.SurveyWorkExecution3Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkExecution3Text.TabIndex = 3
        '
        'SurveyWorkType3Text
        '
        Me.SurveyWorkType3Text.Location = New System.Drawing.Point(374, 18)
        Me.SurveyWorkType3Text.Name = "SurveyWorkType3Text"
        Me.SurveyWorkType3Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkType3Text.TabIndex = 4
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.SurveyWorkRadio22)
        Me.GroupBox19.Controls.Add(Me.SurveyWorkRadio21)
        Me.GroupBox19.Controls.Add(Me.SurveyWorkDetail2Text)
        Me.GroupBox19.Controls.Add(Me.SurveyWorkExecution2Text)
        Me.GroupBox19.Controls.Add(Me.SurveyWorkType2Text)
        Me.GroupBox19.Location = New System.Drawing.Point(3, 1265)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(526, 45)
        Me.GroupBox19.TabIndex = 20
        Me.GroupBox19.Text = "GroupBox19"
        Me.GroupBox19.TabStop = False
        '
        'SurveyWorkRadio22
        '
        Me.SurveyWorkRadio22.AutoSize = False
        Me.SurveyWorkRadio22.Location = New System.Drawing.Point(6, 18)
        Me.SurveyWorkRadio22.Name = "SurveyWorkRadio22"
        Me.SurveyWorkRadio22.Size = New System.Drawing.Size(122, 16)
        Me.SurveyWorkRadio22.TabIndex = 0
        Me.SurveyWorkRadio22.Text = "SurveyWorkRadio22"
        Me.SurveyWorkRadio22.UseVisualStyleBackColor = True
        '
        'SurveyWorkRadio21
        '
        Me.SurveyWorkRadio21.AutoSize = False
        Me.SurveyWorkRadio21.Location = New System.Drawing.Point(134, 18)
        Me.SurveyWorkRadio21.Name = "SurveyWorkRadio21"
        Me.SurveyWorkRadio21.Size = New System.Drawing.Size(122, 16)
        Me.SurveyWorkRadio21.TabIndex = 1
        Me.SurveyWorkRadio21.Text = "SurveyWorkRadio21"
        Me.SurveyWorkRadio21.UseVisualStyleBackColor = True
        '
        'SurveyWorkDetail2Text
        '
        Me.SurveyWorkDetail2Text.Location = New System.Drawing.Point(262, 18)
        Me.SurveyWorkDetail2Text.Name = "SurveyWorkDetail2Text"
        Me.SurveyWorkDetail2Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkDetail2Text.TabIndex = 2
        '
        'SurveyWorkExecution2Text
        '
        Me.SurveyWorkExecution2Text.Location = New System.Drawing.Point(348, 18)
        Me.SurveyWorkExecution2Text.Name = "SurveyWorkExecution2Text"
        Me.SurveyWorkExecution2Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkExecution2Text.TabIndex = 3
        '
        'SurveyWorkType2Text
        '
        Me.SurveyWorkType2Text.Location = New System.Drawing.Point(434, 18)
        Me.SurveyWorkType2Text.Name = "SurveyWorkType2Text"
        Me.SurveyWorkType2Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkType2Text.TabIndex = 4
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.SurveyWorkRadio12)
        Me.GroupBox18.Controls.Add(Me.SurveyWorkRadio11)
        Me.GroupBox18.Controls.Add(Me.SurveyWorkDetail1Text)
        Me.GroupBox18.Controls.Add(Me.SurveyWorkExecution1Text)
        Me.GroupBox18.Controls.Add(Me.SurveyWorkType1Text)
        Me.GroupBox18.Location = New System.Drawing.Point(3, 1316)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(526, 45)
        Me.GroupBox18.TabIndex = 21
        Me.GroupBox18.Text = "GroupBox18"
        Me.GroupBox18.TabStop = False
        '
        'SurveyWorkRadio12
        '
        Me.SurveyWorkRadio12.AutoSize = False
        Me.SurveyWorkRadio12.Location = New System.Drawing.Point(6, 18)
        Me.SurveyWorkRadio12.Name = "SurveyWorkRadio12"
        Me.SurveyWorkRadio12.Size = New System.Drawing.Size(122, 16)
        Me.SurveyWorkRadio12.TabIndex = 0
        Me.SurveyWorkRadio12.Text = "SurveyWorkRadio12"
        Me.SurveyWorkRadio12.UseVisualStyleBackColor = True
        '
        'SurveyWorkRadio11
        '
        Me.SurveyWorkRadio11.AutoSize = False
        Me.SurveyWorkRadio11.Location = New System.Drawing.Point(134, 18)
        Me.SurveyWorkRadio11.Name = "SurveyWorkRadio11"
        Me.SurveyWorkRadio11.Size = New System.Drawing.Size(122, 16)
        Me.SurveyWorkRadio11.TabIndex = 1
        Me.SurveyWorkRadio11.Text = "SurveyWorkRadio11"
        Me.SurveyWorkRadio11.UseVisualStyleBackColor = True
        '
        'SurveyWorkDetail1Text
        '
        Me.SurveyWorkDetail1Text.Location = New System.Drawing.Point(262, 18)
        Me.SurveyWorkDetail1Text.Name = "SurveyWorkDetail1Text"
        Me.SurveyWorkDetail1Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkDetail1Text.TabIndex = 2
        '
        'SurveyWorkExecution1Text
        '
        Me.SurveyWorkExecution1Text.Location = New System.Drawing.Point(348, 18)
        Me.SurveyWorkExecution1Text.Name = "SurveyWorkExecution1Text"
        Me.SurveyWorkExecution1Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkExecution1Text.TabIndex = 3
        '
        'SurveyWorkType1Text
        '
        Me.SurveyWorkType1Text.Location = New System.Drawing.Point(434, 18)
        Me.SurveyWorkType1Text.Name = "SurveyWorkType1Text"
        Me.SurveyWorkType1Text.Size = New System.Drawing.Size(80, 19)
        Me.SurveyWorkType1Text.TabIndex = 4
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(802, 534)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label81)
        Me.Panel2.Controls.Add(Me.GroupBox31)
        Me.Panel2.Controls.Add(Me.GroupBox30)
        Me.Panel2.Controls.Add(Me.GroupBox28)
        Me.Panel2.Controls.Add(Me.GroupBox29)
        Me.Panel2.Controls.Add(Me.GroupBox27)
        Me.Panel2.Controls.Add(Me.GroupBox26)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(780, 311)
        Me.Panel2.TabIndex = 0
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(3, 3)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(46, 12)
        Me.Label81.TabIndex = 0
        Me.Label81.Text = "Label81"
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.ReinforcementRadio3)
        Me.GroupBox31.Controls.Add(Me.ReinforcementRadio2)
        Me.GroupBox31.Controls.Add(Me.ReinforcementRadio1)
        Me.GroupBox31.Location = New System.Drawing.Point(55, 3)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(432, 42)
        Me.GroupBox31.TabIndex = 1
        Me.GroupBox31.Text = "GroupBox31"
        Me.GroupBox31.TabStop = False
        '
        'ReinforcementRadio3
        '
        Me.ReinforcementRadio3.AutoSize = False
        Me.ReinforcementRadio3.Location = New System.Drawing.Point(6, 18)
        Me.ReinforcementRadio3.Name = "ReinforcementRadio3"
        Me.ReinforcementRadio3.Size = New System.Drawing.Size(134, 16)
        Me.ReinforcementRadio3.TabIndex = 0
        Me.ReinforcementRadio3.Text = "ReinforcementRadio3"
        Me.ReinforcementRadio3.UseVisualStyleBackColor = True
        '
        'ReinforcementRadio2
        '
        Me.ReinforcementRadio2.AutoSize = False
        Me.ReinforcementRadio2.Location = New System.Drawing.Point(146, 18)
        Me.ReinforcementRadio2.Name = "ReinforcementRadio2"
        Me.ReinforcementRadio2.Size = New System.Drawing.Size(134, 16)
        Me.ReinforcementRadio2.TabIndex = 1
        Me.ReinforcementRadio2.Text = "ReinforcementRadio2"
        Me.ReinforcementRadio2.UseVisualStyleBackColor = True
        '
        'ReinforcementRadio1
        '
        Me.ReinforcementRadio1.AutoSize = True
        Me.ReinforcementRadio1.Location = New System.Drawing.Point(286, 18)
        Me.ReinforcementRadio1.Name = "ReinforcementRadio1"
        Me.ReinforcementRadio1.Size = New System.Drawing.Size(134, 16)
        Me.ReinforcementRadio1.TabIndex = 2
        Me.ReinforcementRadio1.Text = "ReinforcementRadio1"
        Me.ReinforcementRadio1.UseVisualStyleBackColor = True
        '
        'GroupBox30
        '
        Me.GroupBox30.Controls.Add(Me.FootingRadio3)
        Me.GroupBox30.Controls.Add(Me.FootingRadio2)
        Me.GroupBox30.Controls.Add(Me.FootingRadio1)
        Me.GroupBox30.Controls.Add(Me.Label80)
        Me.GroupBox30.Controls.Add(Me.Label79)
        Me.GroupBox30.Controls.Add(Me.Label78)
        Me.GroupBox30.Controls.Add(Me.Label77)
        Me.GroupBox30.Location = New System.Drawing.Point(3, 51)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(532, 42)
        Me.GroupBox30.TabIndex = 2
        Me.GroupBox30.Text = "GroupBox30"
        Me.GroupBox30.TabStop = False
        '
        'FootingRadio3
        '
        Me.FootingRadio3.AutoSize = False
        Me.FootingRadio3.Location = New System.Drawing.Point(6, 18)
        Me.FootingRadio3.Name = "FootingRadio3"
        Me.FootingRadio3.Size = New System.Drawing.Size(98, 16)
        Me.FootingRadio3.TabIndex = 0
        Me.FootingRadio3.Text = "FootingRadio3"
        Me.FootingRadio3.UseVisualStyleBackColor = True
        '
        'FootingRadio2
        '
        Me.FootingRadio2.AutoSize = False
        Me.FootingRadio2.Location = New System.Drawing.Point(110, 18)
        Me.FootingRadio2.Name = "FootingRadio2"
        Me.FootingRadio2.Size = New System.Drawing.Size(98, 16)
        Me.FootingRadio2.TabIndex = 1
        Me.FootingRadio2.Text = "FootingRadio2"
        Me.FootingRadio2.UseVisualStyleBackColor = True
        '
        'FootingRadio1
        '
        Me.FootingRadio1.AutoSize = False
        Me.FootingRadio1.Location = New System.Drawing.Point(214, 18)
        Me.FootingRadio1.Name = "FootingRadio1"
        Me.FootingRadio1.Size = New System.Drawing.Size(98, 16)
        Me.FootingRadio1.TabIndex = 2
        Me.FootingRadio1.Text = "FootingRadio1"
        Me.FootingRadio1.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(318, 18)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(46, 12)
        Me.Label80.TabIndex = 3
        Me.Label80.Text = "Label80"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(370, 18)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(46, 12)
        Me.Label79.TabIndex = 4
        Me.Label79.Text = "Label79"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(422, 18)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(46, 12)
        Me.Label78.TabIndex = 5
        Me.Label78.Text = "Label78"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(474, 18)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(46, 12)
        Me.Label77.TabIndex = 6
        Me.Label77.Text = "Label77"
        '
        'GroupBox28
        '
        Me.GroupBox28.Controls.Add(Me.AxisJointRadio13)
        Me.GroupBox28.Controls.Add(Me.AxisJointRadio12)
        Me.GroupBox28.Controls.Add(Me.AxisJointRadio11)
        Me.GroupBox28.Location = New System.Drawing.Point(3, 99)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(378, 42)
        Me.GroupBox28.TabIndex = 3
        Me.GroupBox28.Text = "GroupBox28"
        Me.GroupBox28.TabStop = False
        '
        'AxisJointRadio13
        '
        Me.AxisJointRadio13.AutoSize = True
        Me.AxisJointRadio13.Location = New System.Drawing.Point(6, 18)
        Me.AxisJointRadio13.Name = "AxisJointRadio13"
        Me.AxisJointRadio13.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio13.TabIndex = 0
        Me.AxisJointRadio13.Text = "AxisJointRadio13"
        Me.AxisJointRadio13.UseVisualStyleBackColor = True
        '
        'AxisJointRadio12
        '
        Me.AxisJointRadio12.AutoSize = True
        Me.AxisJointRadio12.Location = New System.Drawing.Point(128, 18)
        Me.AxisJointRadio12.Name = "AxisJointRadio12"
        Me.AxisJointRadio12.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio12.TabIndex = 1
        Me.AxisJointRadio12.Text = "AxisJointRadio12"
        Me.AxisJointRadio12.UseVisualStyleBackColor = True
        '
        'AxisJointRadio11
        '
        Me.AxisJointRadio11.AutoSize = True
        Me.AxisJointRadio11.Location = New System.Drawing.Point(250, 18)
        Me.AxisJointRadio11.Name = "AxisJointRadio11"
        Me.AxisJointRadio11.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio11.TabIndex = 2
        Me.AxisJointRadio11.Text = "AxisJointRadio11"
        Me.AxisJointRadio11.UseVisualStyleBackColor = True
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.AxisJointRadio24)
        Me.GroupBox29.Controls.Add(Me.AxisJointRadio23)
        Me.GroupBox29.Controls.Add(Me.AxisJointRadio22)
        Me.GroupBox29.Controls.Add(Me.AxisJointRadio21)
        Me.GroupBox29.Location = New System.Drawing.Point(3, 147)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(500, 42)
        Me.GroupBox29.TabIndex = 4
        Me.GroupBox29.Text = "GroupBox29"
        Me.GroupBox29.TabStop = False
        '
        'AxisJointRadio24
        '
        Me.AxisJointRadio24.AutoSize = True
        Me.AxisJointRadio24.Location = New System.Drawing.Point(6, 18)
        Me.AxisJointRadio24.Name = "AxisJointRadio24"
        Me.AxisJointRadio24.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio24.TabIndex = 0
        Me.AxisJointRadio24.Text = "AxisJointRadio24"
        Me.AxisJointRadio24.UseVisualStyleBackColor = True
        '
        'AxisJointRadio23
        '
        Me.AxisJointRadio23.AutoSize = True
        Me.AxisJointRadio23.Location = New System.Drawing.Point(128, 18)
        Me.AxisJointRadio23.Name = "AxisJointRadio23"
        Me.AxisJointRadio23.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio23.TabIndex = 1
        Me.AxisJointRadio23.Text = "AxisJointRadio23"
        Me.AxisJointRadio23.UseVisualStyleBackColor = True
        '
        'AxisJointRadio22
        '
        Me.AxisJointRadio22.AutoSize = True
        Me.AxisJointRadio22.Location = New System.Drawing.Point(250, 18)
        Me.AxisJointRadio22.Name = "AxisJointRadio22"
        Me.AxisJointRadio22.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio22.TabIndex = 2
        Me.AxisJointRadio22.Text = "AxisJointRadio22"
        Me.AxisJointRadio22.UseVisualStyleBackColor = True
        '
        'AxisJointRadio21
        '
        Me.AxisJointRadio21.AutoSize = True
        Me.AxisJointRadio21.Location = New System.Drawing.Point(372, 18)
        Me.AxisJointRadio21.Name = "AxisJointRadio21"
        Me.AxisJointRadio21.Size = New System.Drawing.Size(116, 16)
        Me.AxisJointRadio21.TabIndex = 3
        Me.AxisJointRadio21.Text = "AxisJointRadio21"
        Me.AxisJointRadio21.UseVisualStyleBackColor = True
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.AxisCrackRadio23)
        Me.GroupBox27.Controls.Add(Me.AxisCrackRadio22)
        Me.GroupBox27.Controls.Add(Me.AxisCrackRadio21)
        Me.GroupBox27.Location = New System.Drawing.Point(3, 195)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(378, 42)
        Me.GroupBox27.TabIndex = 5
        Me.GroupBox27.Text = "GroupBox27"
        Me.GroupBox27.TabStop = False
        '
        'AxisCrackRadio23
        '
        Me.AxisCrackRadio23.AutoSize = False
        Me.AxisCrackRadio23.Location = New System.Drawing.Point(6, 18)
        Me.AxisCrackRadio23.Name = "AxisCrackRadio23"
        Me.AxisCrackRadio23.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio23.TabIndex = 0
        Me.AxisCrackRadio23.Text = "AxisCrackRadio23"
        Me.AxisCrackRadio23.UseVisualStyleBackColor = True
        '
        'AxisCrackRadio22
        '
        Me.AxisCrackRadio22.AutoSize = False
        Me.AxisCrackRadio22.Location = New System.Drawing.Point(128, 18)
        Me.AxisCrackRadio22.Name = "AxisCrackRadio22"
        Me.AxisCrackRadio22.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio22.TabIndex = 1
        Me.AxisCrackRadio22.Text = "AxisCrackRadio22"
        Me.AxisCrackRadio22.UseVisualStyleBackColor = True
        '
        'AxisCrackRadio21
        '
        Me.AxisCrackRadio21.AutoSize = True
        Me.AxisCrackRadio21.Location = New System.Drawing.Point(250, 18)
        Me.AxisCrackRadio21.Name = "AxisCrackRadio21"
        Me.AxisCrackRadio21.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio21.TabIndex = 2
        Me.AxisCrackRadio21.Text = "AxisCrackRadio21"
        Me.AxisCrackRadio21.UseVisualStyleBackColor = True
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.AxisCrackRadio13)
        Me.GroupBox26.Controls.Add(Me.AxisCrackRadio12)
        Me.GroupBox26.Controls.Add(Me.AxisCrackRadio11)
        Me.GroupBox26.Controls.Add(Me.Label76)
        Me.GroupBox26.Controls.Add(Me.Label75)
        Me.GroupBox26.Controls.Add(Me.Label74)
        Me.GroupBox26.Controls.Add(Me.Label73)
        Me.GroupBox26.Controls.Add(Me.Label72)
        Me.GroupBox26.Controls.Add(Me.Label71)
        Me.GroupBox26.Controls.Add(Me.Label70)
        Me.GroupBox26.Controls.Add(Me.Label69)
        Me.GroupBox26.Controls.Add(Me.Label68)
        Me.GroupBox26.Location = New System.Drawing.Point(3, 243)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(742, 60)
        Me.GroupBox26.TabIndex = 6
        Me.GroupBox26.Text = "GroupBox26"
        Me.GroupBox26.TabStop = False
        '
        'AxisCrackRadio13
        '
        Me.AxisCrackRadio13.AutoSize = False
        Me.AxisCrackRadio13.Location = New System.Drawing.Point(6, 18)
        Me.AxisCrackRadio13.Name = "AxisCrackRadio13"
        Me.AxisCrackRadio13.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio13.TabIndex = 0
        Me.AxisCrackRadio13.Text = "AxisCrackRadio13"
        Me.AxisCrackRadio13.UseVisualStyleBackColor = True
        '
        'AxisCrackRadio12
        '
        Me.AxisCrackRadio12.AutoSize = False
        Me.AxisCrackRadio12.Location = New System.Drawing.Point(128, 18)
        Me.AxisCrackRadio12.Name = "AxisCrackRadio12"
        Me.AxisCrackRadio12.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio12.TabIndex = 1
        Me.AxisCrackRadio12.Text = "AxisCrackRadio12"
        Me.AxisCrackRadio12.UseVisualStyleBackColor = True
        '
        'AxisCrackRadio11
        '
        Me.AxisCrackRadio11.AutoSize = False
        Me.AxisCrackRadio11.Location = New System.Drawing.Point(250, 18)
        Me.AxisCrackRadio11.Name = "AxisCrackRadio11"
        Me.AxisCrackRadio11.Size = New System.Drawing.Size(116, 16)
        Me.AxisCrackRadio11.TabIndex = 2
        Me.AxisCrackRadio11.Text = "AxisCrackRadio11"
        Me.AxisCrackRadio11.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(372, 18)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(46, 12)
        Me.Label76.TabIndex = 3
        Me.Label76.Text = "Label76"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(424, 18)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(46, 12)
        Me.Label75.TabIndex = 4
        Me.Label75.Text = "Label75"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(476, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(46, 12)
        Me.Label74.TabIndex = 5
        Me.Label74.Text = "Label74"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(528, 18)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(46, 12)
        Me.Label73.TabIndex = 6
        Me.Label73.Text = "Label73"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(580, 18)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(46, 12)
        Me.Label72.TabIndex = 7
        Me.Label72.Text = "Label72"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(632, 18)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(46, 12)
        Me.Label71.TabIndex = 8
        Me.Label71.Text = "Label71"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(684, 18)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(46, 12)
        Me.Label70.TabIndex = 9
        Me.Label70.Text = "Label70"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 40)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(46, 12)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "Label69"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(58, 40)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(46, 12)
        Me.Label68.TabIndex = 11
        Me.Label68.Text = "Label68"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(802, 534)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox45)
        Me.Panel3.Controls.Add(Me.GroupBox44)
        Me.Panel3.Controls.Add(Me.GroupBox43)
        Me.Panel3.Controls.Add(Me.GroupBox42)
        Me.Panel3.Controls.Add(Me.GroupBox32)
        Me.Panel3.Controls.Add(Me.GroupBox33)
        Me.Panel3.Controls.Add(Me.GroupBox34)
        Me.Panel3.Controls.Add(Me.GroupBox35)
        Me.Panel3.Controls.Add(Me.GroupBox36)
        Me.Panel3.Controls.Add(Me.RadioFireBrace11)
        Me.Panel3.Controls.Add(Me.RadioFireBrace12)
        Me.Panel3.Controls.Add(Me.RadioFireBrace13)
        Me.Panel3.Controls.Add(Me.GroupBox41)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(780, 420)
        Me.Panel3.TabIndex = 0
        '
        'GroupBox45
        '
        Me.GroupBox45.Controls.Add(Me.Radio聞取地形４)
        Me.GroupBox45.Controls.Add(Me.Radio聞取地形３)
        Me.GroupBox45.Controls.Add(Me.Radio聞取地形２)
        Me.GroupBox45.Controls.Add(Me.Radio聞取地形１)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther1)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther2)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther3)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther4)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther5)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther6)
        Me.GroupBox45.Controls.Add(Me.CheckInterviewOther7)
        Me.GroupBox45.Controls.Add(Me.Text聞取他)
        Me.GroupBox45.Controls.Add(Me.Label103)
        Me.GroupBox45.Controls.Add(Me.Label105)
        Me.GroupBox45.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox45.Name = "GroupBox45"
        Me.GroupBox45.Size = New System.Drawing.Size(704, 67)
        Me.GroupBox45.TabIndex = 0
        Me.GroupBox45.Text = "GroupBox45"
        Me.GroupBox45.TabStop = False
        '
        'Radio聞取地形４
        '
        Me.Radio聞取地形４.AutoSize = True
        Me.Radio聞取地形４.Location = New System.Drawing.Point(6, 18)
        Me.Radio聞取地形４.Name = "Radio聞取地形４"
        Me.Radio聞取地形４.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地形４.TabIndex = 0
        Me.Radio聞取地形４.Text = "聞取地形４"
        Me.Radio聞取地形４.UseVisualStyleBackColor = True
        '
        'Radio聞取地形３
        '
        Me.Radio聞取地形３.AutoSize = True
        Me.Radio聞取地形３.Location = New System.Drawing.Point(92, 18)
        Me.Radio聞取地形３.Name = "Radio聞取地形３"
        Me.Radio聞取地形３.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地形３.TabIndex = 1
        Me.Radio聞取地形３.Text = "聞取地形３"
        Me.Radio聞取地形３.UseVisualStyleBackColor = True
        '
        'Radio聞取地形２
        '
        Me.Radio聞取地形２.AutoSize = True
        Me.Radio聞取地形２.Location = New System.Drawing.Point(178, 18)
        Me.Radio聞取地形２.Name = "Radio聞取地形２"
        Me.Radio聞取地形２.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地形２.TabIndex = 2
        Me.Radio聞取地形２.Text = "聞取地形２"
        Me.Radio聞取地形２.UseVisualStyleBackColor = True
        '
        'Radio聞取地形１
        '
        Me.Radio聞取地形１.AutoSize = True
        Me.Radio聞取地形１.Location = New System.Drawing.Point(264, 18)
        Me.Radio聞取地形１.Name = "Radio聞取地形１"
        Me.Radio聞取地形１.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地形１.TabIndex = 3
        Me.Radio聞取地形１.Text = "聞取地形１"
        Me.Radio聞取地形１.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther1
        '
        Me.CheckInterviewOther1.AutoSize = False
        Me.CheckInterviewOther1.Location = New System.Drawing.Point(350, 18)
        Me.CheckInterviewOther1.Name = "CheckInterviewOther1"
        Me.CheckInterviewOther1.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther1.TabIndex = 4
        Me.CheckInterviewOther1.Text = "InterviewOther1"
        Me.CheckInterviewOther1.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther2
        '
        Me.CheckInterviewOther2.AutoSize = False
        Me.CheckInterviewOther2.Location = New System.Drawing.Point(466, 18)
        Me.CheckInterviewOther2.Name = "CheckInterviewOther2"
        Me.CheckInterviewOther2.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther2.TabIndex = 5
        Me.CheckInterviewOther2.Text = "InterviewOther2"
        Me.CheckInterviewOther2.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther3
        '
        Me.CheckInterviewOther3.AutoSize = True
        Me.CheckInterviewOther3.Location = New System.Drawing.Point(582, 18)
        Me.CheckInterviewOther3.Name = "CheckInterviewOther3"
        Me.CheckInterviewOther3.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther3.TabIndex = 6
        Me.CheckInterviewOther3.Text = "InterviewOther3"
        Me.CheckInterviewOther3.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther4
        '
        Me.CheckInterviewOther4.AutoSize = False
        Me.CheckInterviewOther4.Location = New System.Drawing.Point(6, 40)
        Me.CheckInterviewOther4.Name = "CheckInterviewOther4"
        Me.CheckInterviewOther4.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther4.TabIndex = 7
        Me.CheckInterviewOther4.Text = "InterviewOther4"
        Me.CheckInterviewOther4.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther5
        '
        Me.CheckInterviewOther5.AutoSize = False
        Me.CheckInterviewOther5.Location = New System.Drawing.Point(122, 40)
        Me.CheckInterviewOther5.Name = "CheckInterviewOther5"
        Me.CheckInterviewOther5.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther5.TabIndex = 8
        Me.CheckInterviewOther5.Text = "InterviewOther5"
        Me.CheckInterviewOther5.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther6
        '
        Me.CheckInterviewOther6.AutoSize = False
        Me.CheckInterviewOther6.Location = New System.Drawing.Point(238, 40)
        Me.CheckInterviewOther6.Name = "CheckInterviewOther6"
        Me.CheckInterviewOther6.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther6.TabIndex = 9
        Me.CheckInterviewOther6.Text = "InterviewOther6"
        Me.CheckInterviewOther6.UseVisualStyleBackColor = True
        '
        'CheckInterviewOther7
        '
        Me.CheckInterviewOther7.AutoSize = False
        Me.CheckInterviewOther7.Location = New System.Drawing.Point(354, 40)
        Me.CheckInterviewOther7.Name = "CheckInterviewOther7"
        Me.CheckInterviewOther7.Size = New System.Drawing.Size(110, 16)
        Me.CheckInterviewOther7.TabIndex = 10
        Me.CheckInterviewOther7.Text = "InterviewOther7"
        Me.CheckInterviewOther7.UseVisualStyleBackColor = True
        '
        'Text聞取他
        '
        Me.Text聞取他.Location = New System.Drawing.Point(470, 40)
        Me.Text聞取他.Name = "Text聞取他"
        Me.Text聞取他.Size = New System.Drawing.Size(80, 19)
        Me.Text聞取他.TabIndex = 11
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(556, 40)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(52, 12)
        Me.Label103.TabIndex = 12
        Me.Label103.Text = "Label103"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(614, 40)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(52, 12)
        Me.Label105.TabIndex = 13
        Me.Label105.Text = "Label105"
        '
        'GroupBox44
        '
        Me.GroupBox44.Controls.Add(Me.Radio聞取地盤４)
        Me.GroupBox44.Controls.Add(Me.Radio聞取地盤３)
        Me.GroupBox44.Controls.Add(Me.Radio聞取地盤２)
        Me.GroupBox44.Controls.Add(Me.Radio聞取地盤１)
        Me.GroupBox44.Location = New System.Drawing.Point(3, 76)
        Me.GroupBox44.Name = "GroupBox44"
        Me.GroupBox44.Size = New System.Drawing.Size(356, 42)
        Me.GroupBox44.TabIndex = 1
        Me.GroupBox44.Text = "GroupBox44"
        Me.GroupBox44.TabStop = False
        '
        'Radio聞取地盤４
        '
        Me.Radio聞取地盤４.AutoSize = True
        Me.Radio聞取地盤４.Location = New System.Drawing.Point(6, 18)
        Me.Radio聞取地盤４.Name = "Radio聞取地盤４"
        Me.Radio聞取地盤４.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地盤４.TabIndex = 0
        Me.Radio聞取地盤４.Text = "聞取地盤４"
        Me.Radio聞取地盤４.UseVisualStyleBackColor = True
        '
        'Radio聞取地盤３
        '
        Me.Radio聞取地盤３.AutoSize = True
        Me.Radio聞取地盤３.Location = New System.Drawing.Point(92, 18)
        Me.Radio聞取地盤３.Name = "Radio聞取地盤３"
        Me.Radio聞取地盤３.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地盤３.TabIndex = 1
        Me.Radio聞取地盤３.Text = "聞取地盤３"
        Me.Radio聞取地盤３.UseVisualStyleBackColor = True
        '
        'Radio聞取地盤２
        '
        Me.Radio聞取地盤２.AutoSize = True
        Me.Radio聞取地盤２.Location = New System.Drawing.Point(178, 18)
        Me.Radio聞取地盤２.Name = "Radio聞取地盤２"
        Me.Radio聞取地盤２.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地盤２.TabIndex = 2
        Me.Radio聞取地盤２.Text = "聞取地盤２"
        Me.Radio聞取地盤２.UseVisualStyleBackColor = True
        '
        'Radio聞取地盤１
        '
        Me.Radio聞取地盤１.AutoSize = True
        Me.Radio聞取地盤１.Location = New System.Drawing.Point(264, 18)
        Me.Radio聞取地盤１.Name = "Radio聞取地盤１"
        Me.Radio聞取地盤１.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取地盤１.TabIndex = 3
        Me.Radio聞取地盤１.Text = "聞取地盤１"
        Me.Radio聞取地盤１.UseVisualStyleBackColor = True
        '
        'GroupBox43
        '
        Me.GroupBox43.Controls.Add(Me.Radio聞取白蟻５)
        Me.GroupBox43.Controls.Add(Me.Radio聞取白蟻４)
        Me.GroupBox43.Controls.Add(Me.Radio聞取白蟻３)
        Me.GroupBox43.Controls.Add(Me.Radio聞取白蟻２)
        Me.GroupBox43.Controls.Add(Me.Radio聞取白蟻１)
        Me.GroupBox43.Location = New System.Drawing.Point(3, 124)
        Me.GroupBox43.Name = "GroupBox43"
        Me.GroupBox43.Size = New System.Drawing.Size(442, 42)
        Me.GroupBox43.TabIndex = 2
        Me.GroupBox43.Text = "GroupBox43"
        Me.GroupBox43.TabStop = False
        '
        'Radio聞取白蟻５
        '
        Me.Radio聞取白蟻５.AutoSize = True
        Me.Radio聞取白蟻５.Location = New System.Drawing.Point(6, 18)
        Me.Radio聞取白蟻５.Name = "Radio聞取白蟻５"
        Me.Radio聞取白蟻５.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取白蟻５.TabIndex = 0
        Me.Radio聞取白蟻５.Text = "聞取白蟻５"
        Me.Radio聞取白蟻５.UseVisualStyleBackColor = True
        '
        'Radio聞取白蟻４
        '
        Me.Radio聞取白蟻４.AutoSize = True
        Me.Radio聞取白蟻４.Location = New System.Drawing.Point(92, 18)
        Me.Radio聞取白蟻４.Name = "Radio聞取白蟻４"
        Me.Radio聞取白蟻４.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取白蟻４.TabIndex = 1
        Me.Radio聞取白蟻４.Text = "聞取白蟻４"
        Me.Radio聞取白蟻４.UseVisualStyleBackColor = True
        '
        'Radio聞取白蟻３
        '
        Me.Radio聞取白蟻３.AutoSize = True
        Me.Radio聞取白蟻３.Location = New System.Drawing.Point(178, 18)
        Me.Radio聞取白蟻３.Name = "Radio聞取白蟻３"
        Me.Radio聞取白蟻３.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取白蟻３.TabIndex = 2
        Me.Radio聞取白蟻３.Text = "聞取白蟻３"
        Me.Radio聞取白蟻３.UseVisualStyleBackColor = True
        '
        'Radio聞取白蟻２
        '
        Me.Radio聞取白蟻２.AutoSize = True
        Me.Radio聞取白蟻２.Location = New System.Drawing.Point(264, 18)
        Me.Radio聞取白蟻２.Name = "Radio聞取白蟻２"
        Me.Radio聞取白蟻２.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取白蟻２.TabIndex = 3
        Me.Radio聞取白蟻２.Text = "聞取白蟻２"
        Me.Radio聞取白蟻２.UseVisualStyleBackColor = True
        '
        'Radio聞取白蟻１
        '
        Me.Radio聞取白蟻１.AutoSize = True
        Me.Radio聞取白蟻１.Location = New System.Drawing.Point(350, 18)
        Me.Radio聞取白蟻１.Name = "Radio聞取白蟻１"
        Me.Radio聞取白蟻１.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取白蟻１.TabIndex = 4
        Me.Radio聞取白蟻１.Text = "聞取白蟻１"
        Me.Radio聞取白蟻１.UseVisualStyleBackColor = True
        '
        'GroupBox42
        '
        Me.GroupBox42.Controls.Add(Me.Radio聞取基礎４)
        Me.GroupBox42.Controls.Add(Me.Label106)
        Me.GroupBox42.Controls.Add(Me.Radio聞取基礎３)
        Me.GroupBox42.Controls.Add(Me.Radio聞取基礎２)
        Me.GroupBox42.Controls.Add(Me.Radio聞取基礎１)
        Me.GroupBox42.Location = New System.Drawing.Point(3, 172)
        Me.GroupBox42.Name = "GroupBox42"
        Me.GroupBox42.Size = New System.Drawing.Size(414, 42)
        Me.GroupBox42.TabIndex = 3
        Me.GroupBox42.Text = "GroupBox42"
        Me.GroupBox42.TabStop = False
        '
        'Radio聞取基礎４
        '
        Me.Radio聞取基礎４.AutoSize = True
        Me.Radio聞取基礎４.Location = New System.Drawing.Point(6, 18)
        Me.Radio聞取基礎４.Name = "Radio聞取基礎４"
        Me.Radio聞取基礎４.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取基礎４.TabIndex = 0
        Me.Radio聞取基礎４.Text = "聞取基礎４"
        Me.Radio聞取基礎４.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(92, 18)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(52, 12)
        Me.Label106.TabIndex = 1
        Me.Label106.Text = "Label106"
        '
        'Radio聞取基礎３
        '
        Me.Radio聞取基礎３.AutoSize = True
        Me.Radio聞取基礎３.Location = New System.Drawing.Point(150, 18)
        Me.Radio聞取基礎３.Name = "Radio聞取基礎３"
        Me.Radio聞取基礎３.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取基礎３.TabIndex = 2
        Me.Radio聞取基礎３.Text = "聞取基礎３"
        Me.Radio聞取基礎３.UseVisualStyleBackColor = True
        '
        'Radio聞取基礎２
        '
        Me.Radio聞取基礎２.AutoSize = True
        Me.Radio聞取基礎２.Location = New System.Drawing.Point(236, 18)
        Me.Radio聞取基礎２.Name = "Radio聞取基礎２"
        Me.Radio聞取基礎２.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取基礎２.TabIndex = 3
        Me.Radio聞取基礎２.Text = "聞取基礎２"
        Me.Radio聞取基礎２.UseVisualStyleBackColor = True
        '
        'Radio聞取基礎１
        '
        Me.Radio聞取基礎１.AutoSize = True
        Me.Radio聞取基礎１.Location = New System.Drawing.Point(322, 18)
        Me.Radio聞取基礎１.Name = "Radio聞取基礎１"
        Me.Radio聞取基礎１.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取基礎１.TabIndex = 4
        Me.Radio聞取基礎１.Text = "聞取基礎１"
        Me.Radio聞取基礎１.UseVisualStyleBackColor = True
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.RadioPlywood1)
        Me.GroupBox32.Controls.Add(Me.RadioPlywood2)
        Me.GroupBox32.Controls.Add(Me.RadioPlywood3)
        Me.GroupBox32.Location = New System.Drawing.Point(423, 172)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(234, 42)
        Me.GroupBox32.TabIndex = 4
        Me.GroupBox32.Text = "GroupBox32"
        Me.GroupBox32.TabStop = False
        '
        'RadioPlywood1
        '
        Me.RadioPlywood1.AutoSize = False
        Me.RadioPlywood1.Location = New System.Drawing.Point(6, 18)
        Me.RadioPlywood1.Name = "RadioPlywood1"
        Me.RadioPlywood1.Size = New System.Drawing.Size(68, 16)
        Me.RadioPlywood1.TabIndex = 0
        Me.RadioPlywood1.Text = "Plywood1"
        Me.RadioPlywood1.UseVisualStyleBackColor = True
        '
        'RadioPlywood2
        '
        Me.RadioPlywood2.AutoSize = False
        Me.RadioPlywood2.Location = New System.Drawing.Point(80, 18)
        Me.RadioPlywood2.Name = "RadioPlywood2"
        Me.RadioPlywood2.Size = New System.Drawing.Size(68, 16)
        Me.RadioPlywood2.TabIndex = 1
        Me.RadioPlywood2.Text = "Plywood2"
        Me.RadioPlywood2.UseVisualStyleBackColor = True
        '
        'RadioPlywood3
        '
        Me.RadioPlywood3.AutoSize = True
        Me.RadioPlywood3.Location = New System.Drawing.Point(154, 18)
        Me.RadioPlywood3.Name = "RadioPlywood3"
        Me.RadioPlywood3.Size = New System.Drawing.Size(68, 16)
        Me.RadioPlywood3.TabIndex = 2
        Me.RadioPlywood3.Text = "Plywood3"
        Me.RadioPlywood3.UseVisualStyleBackColor = True
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.RadioLowerRoofMetal1)
        Me.GroupBox33.Controls.Add(Me.RadioLowerRoofMetal2)
        Me.GroupBox33.Controls.Add(Me.RadioLowerRoofMetal3)
        Me.GroupBox33.Location = New System.Drawing.Point(3, 220)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(360, 42)
        Me.GroupBox33.TabIndex = 5
        Me.GroupBox33.Text = "GroupBox33"
        Me.GroupBox33.TabStop = False
        '
        'RadioLowerRoofMetal1
        '
        Me.RadioLowerRoofMetal1.AutoSize = False
        Me.RadioLowerRoofMetal1.Location = New System.Drawing.Point(6, 18)
        Me.RadioLowerRoofMetal1.Name = "RadioLowerRoofMetal1"
        Me.RadioLowerRoofMetal1.Size = New System.Drawing.Size(110, 16)
        Me.RadioLowerRoofMetal1.TabIndex = 0
        Me.RadioLowerRoofMetal1.Text = "LowerRoofMetal1"
        Me.RadioLowerRoofMetal1.UseVisualStyleBackColor = True
        '
        'RadioLowerRoofMetal2
        '
        Me.RadioLowerRoofMetal2.AutoSize = False
        Me.RadioLowerRoofMetal2.Location = New System.Drawing.Point(122, 18)
        Me.RadioLowerRoofMetal2.Name = "RadioLowerRoofMetal2"
        Me.RadioLowerRoofMetal2.Size = New System.Drawing.Size(110, 16)
        Me.RadioLowerRoofMetal2.TabIndex = 1
        Me.RadioLowerRoofMetal2.Text = "LowerRoofMetal2"
        Me.RadioLowerRoofMetal2.UseVisualStyleBackColor = True
        '
        'RadioLowerRoofMetal3
        '
        Me.RadioLowerRoofMetal3.AutoSize = True
        Me.RadioLowerRoofMetal3.Location = New System.Drawing.Point(238, 18)
        Me.RadioLowerRoofMetal3.Name = "RadioLowerRoofMetal3"
        Me.RadioLowerRoofMetal3.Size = New System.Drawing.Size(110, 16)
        Me.RadioLowerRoofMetal3.TabIndex = 2
        Me.RadioLowerRoofMetal3.Text = "LowerRoofMetal3"
        Me.RadioLowerRoofMetal3.UseVisualStyleBackColor = True
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.RadioFireBrace21)
        Me.GroupBox34.Controls.Add(Me.RadioFireBrace22)
        Me.GroupBox34.Location = New System.Drawing.Point(369, 220)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(196, 42)
        Me.GroupBox34.TabIndex = 6
        Me.GroupBox34.Text = "GroupBox34"
        Me.GroupBox34.TabStop = False
        '
        'RadioFireBrace21
        '
        Me.RadioFireBrace21.AutoSize = False
        Me.RadioFireBrace21.Location = New System.Drawing.Point(6, 18)
        Me.RadioFireBrace21.Name = "RadioFireBrace21"
        Me.RadioFireBrace21.Size = New System.Drawing.Size(86, 16)
        Me.RadioFireBrace21.TabIndex = 0
        Me.RadioFireBrace21.Text = "FireBrace21"
        Me.RadioFireBrace21.UseVisualStyleBackColor = True
        '
        'RadioFireBrace22
        '
        Me.RadioFireBrace22.AutoSize = True
        Me.RadioFireBrace22.Location = New System.Drawing.Point(98, 18)
        Me.RadioFireBrace22.Name = "RadioFireBrace22"
        Me.RadioFireBrace22.Size = New System.Drawing.Size(86, 16)
        Me.RadioFireBrace22.TabIndex = 1
        Me.RadioFireBrace22.Text = "FireBrace22"
        Me.RadioFireBrace22.UseVisualStyleBackColor = True
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.RadioConcreteBlockFence1)
        Me.GroupBox35.Controls.Add(Me.RadioConcreteBlockFence2)
        Me.GroupBox35.Controls.Add(Me.RadioConcreteBlockFence3)
        Me.GroupBox35.Location = New System.Drawing.Point(3, 268)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(432, 42)
        Me.GroupBox35.TabIndex = 7
        Me.GroupBox35.Text = "GroupBox35"
        Me.GroupBox35.TabStop = False
        '
        'RadioConcreteBlockFence1
        '
        Me.RadioConcreteBlockFence1.AutoSize = False
        Me.RadioConcreteBlockFence1.Location = New System.Drawing.Point(6, 18)
        Me.RadioConcreteBlockFence1.Name = "RadioConcreteBlockFence1"
        Me.RadioConcreteBlockFence1.Size = New System.Drawing.Size(134, 16)
        Me.RadioConcreteBlockFence1.TabIndex = 0
        Me.RadioConcreteBlockFence1.Text = "ConcreteBlockFence1"
        Me.RadioConcreteBlockFence1.UseVisualStyleBackColor = True
        '
        'RadioConcreteBlockFence2
        '
        Me.RadioConcreteBlockFence2.AutoSize = False
        Me.RadioConcreteBlockFence2.Location = New System.Drawing.Point(146, 18)
        Me.RadioConcreteBlockFence2.Name = "RadioConcreteBlockFence2"
        Me.RadioConcreteBlockFence2.Size = New System.Drawing.Size(134, 16)
        Me.RadioConcreteBlockFence2.TabIndex = 1
        Me.RadioConcreteBlockFence2.Text = "ConcreteBlockFence2"
        Me.RadioConcreteBlockFence2.UseVisualStyleBackColor = True
        '
        'RadioConcreteBlockFence3
        '
        Me.RadioConcreteBlockFence3.AutoSize = True
        Me.RadioConcreteBlockFence3.Location = New System.Drawing.Point(286, 18)
        Me.RadioConcreteBlockFence3.Name = "RadioConcreteBlockFence3"
        Me.RadioConcreteBlockFence3.Size = New System.Drawing.Size(134, 16)
        Me.RadioConcreteBlockFence3.TabIndex = 2
        Me.RadioConcreteBlockFence3.Text = "ConcreteBlockFence3"
        Me.RadioConcreteBlockFence3.UseVisualStyleBackColor = True
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.RadioInterviewBrace1)
        Me.GroupBox36.Controls.Add(Me.RadioInterviewBrace2)
        Me.GroupBox36.Controls.Add(Me.RadioInterviewBrace3)
        Me.GroupBox36.Controls.Add(Me.Label99)
        Me.GroupBox36.Controls.Add(Me.Label100)
        Me.GroupBox36.Controls.Add(Me.Label102)
        Me.GroupBox36.Controls.Add(Me.Text聞取筋２)
        Me.GroupBox36.Controls.Add(Me.Text聞取筋１)
        Me.GroupBox36.Location = New System.Drawing.Point(3, 316)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(700, 45)
        Me.GroupBox36.TabIndex = 8
        Me.GroupBox36.Text = "GroupBox36"
        Me.GroupBox36.TabStop = False
        '
        'RadioInterviewBrace1
        '
        Me.RadioInterviewBrace1.AutoSize = False
        Me.RadioInterviewBrace1.Location = New System.Drawing.Point(6, 18)
        Me.RadioInterviewBrace1.Name = "RadioInterviewBrace1"
        Me.RadioInterviewBrace1.Size = New System.Drawing.Size(110, 16)
        Me.RadioInterviewBrace1.TabIndex = 0
        Me.RadioInterviewBrace1.Text = "InterviewBrace1"
        Me.RadioInterviewBrace1.UseVisualStyleBackColor = True
        '
        'RadioInterviewBrace2
        '
        Me.RadioInterviewBrace2.AutoSize = False
        Me.RadioInterviewBrace2.Location = New System.Drawing.Point(122, 18)
        Me.RadioInterviewBrace2.Name = "RadioInterviewBrace2"
        Me.RadioInterviewBrace2.Size = New System.Drawing.Size(110, 16)
        Me.RadioInterviewBrace2.TabIndex = 1
        Me.RadioInterviewBrace2.Text = "InterviewBrace2"
        Me.RadioInterviewBrace2.UseVisualStyleBackColor = True
        '
        'RadioInterviewBrace3
        '
        Me.RadioInterviewBrace3.AutoSize = False
        Me.RadioInterviewBrace3.Location = New System.Drawing.Point(238, 18)
        Me.RadioInterviewBrace3.Name = "RadioInterviewBrace3"
        Me.RadioInterviewBrace3.Size = New System.Drawing.Size(110, 16)
        Me.RadioInterviewBrace3.TabIndex = 2
        Me.RadioInterviewBrace3.Text = "InterviewBrace3"
        Me.RadioInterviewBrace3.UseVisualStyleBackColor = True
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(354, 18)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(46, 12)
        Me.Label99.TabIndex = 3
        Me.Label99.Text = "Label99"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(406, 18)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(52, 12)
        Me.Label100.TabIndex = 4
        Me.Label100.Text = "Label100"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(464, 18)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(52, 12)
        Me.Label102.TabIndex = 5
        Me.Label102.Text = "Label102"
        '
        'Text聞取筋２
        '
        Me.Text聞取筋２.Location = New System.Drawing.Point(522, 18)
        Me.Text聞取筋２.Name = "Text聞取筋２"
        Me.Text聞取筋２.Size = New System.Drawing.Size(80, 19)
        Me.Text聞取筋２.TabIndex = 6
        '
        'Text聞取筋１
        '
        Me.Text聞取筋１.Location = New System.Drawing.Point(608, 18)
        Me.Text聞取筋１.Name = "Text聞取筋１"
        Me.Text聞取筋１.Size = New System.Drawing.Size(80, 19)
        Me.Text聞取筋１.TabIndex = 7
        '
        'RadioFireBrace11
        '
        Me.RadioFireBrace11.AutoSize = False
        Me.RadioFireBrace11.Location = New System.Drawing.Point(3, 367)
        Me.RadioFireBrace11.Name = "RadioFireBrace11"
        Me.RadioFireBrace11.Size = New System.Drawing.Size(86, 16)
        Me.RadioFireBrace11.TabIndex = 9
        Me.RadioFireBrace11.Text = "FireBrace11"
        Me.RadioFireBrace11.UseVisualStyleBackColor = True
        '
        'RadioFireBrace12
        '
        Me.RadioFireBrace12.AutoSize = False
        Me.RadioFireBrace12.Location = New System.Drawing.Point(95, 367)
        Me.RadioFireBrace12.Name = "RadioFireBrace12"
        Me.RadioFireBrace12.Size = New System.Drawing.Size(86, 16)
        Me.RadioFireBrace12.TabIndex = 10
        Me.RadioFireBrace12.Text = "FireBrace12"
        Me.RadioFireBrace12.UseVisualStyleBackColor = True
        '
        'RadioFireBrace13
        '
        Me.RadioFireBrace13.AutoSize = False
        Me.RadioFireBrace13.Location = New System.Drawing.Point(187, 367)
        Me.RadioFireBrace13.Name = "RadioFireBrace13"
        Me.RadioFireBrace13.Size = New System.Drawing.Size(86, 16)
        Me.RadioFireBrace13.TabIndex = 11
        Me.RadioFireBrace13.Text = "FireBrace13"
        Me.RadioFireBrace13.UseVisualStyleBackColor = True
        '
        'GroupBox41
        '
        Me.GroupBox41.Controls.Add(Me.Label101)
        Me.GroupBox41.Controls.Add(Me.Label104)
        Me.GroupBox41.Controls.Add(Me.Text聞取土塗厚)
        Me.GroupBox41.Controls.Add(Me.Radio聞取土塗３)
        Me.GroupBox41.Controls.Add(Me.Radio聞取土塗２)
        Me.GroupBox41.Controls.Add(Me.Radio聞取土塗１)
        Me.GroupBox41.Location = New System.Drawing.Point(279, 367)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(472, 45)
        Me.GroupBox41.TabIndex = 12
        Me.GroupBox41.Text = "GroupBox41"
        Me.GroupBox41.TabStop = False
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(6, 18)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(52, 12)
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "Label101"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(64, 18)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(52, 12)
        Me.Label104.TabIndex = 1
        Me.Label104.Text = "Label104"
        '
        'Text聞取土塗厚
        '
        Me.Text聞取土塗厚.Location = New System.Drawing.Point(122, 18)
        Me.Text聞取土塗厚.Name = "Text聞取土塗厚"
        Me.Text聞取土塗厚.Size = New System.Drawing.Size(80, 19)
        Me.Text聞取土塗厚.TabIndex = 2
        '
        'Radio聞取土塗３
        '
        Me.Radio聞取土塗３.AutoSize = True
        Me.Radio聞取土塗３.Location = New System.Drawing.Point(208, 18)
        Me.Radio聞取土塗３.Name = "Radio聞取土塗３"
        Me.Radio聞取土塗３.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取土塗３.TabIndex = 3
        Me.Radio聞取土塗３.Text = "聞取土塗３"
        Me.Radio聞取土塗３.UseVisualStyleBackColor = True
        '
        'Radio聞取土塗２
        '
        Me.Radio聞取土塗２.AutoSize = True
        Me.Radio聞取土塗２.Location = New System.Drawing.Point(294, 18)
        Me.Radio聞取土塗２.Name = "Radio聞取土塗２"
        Me.Radio聞取土塗２.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取土塗２.TabIndex = 4
        Me.Radio聞取土塗２.Text = "聞取土塗２"
        Me.Radio聞取土塗２.UseVisualStyleBackColor = True
        '
        'Radio聞取土塗１
        '
        Me.Radio聞取土塗１.AutoSize = True
        Me.Radio聞取土塗１.Location = New System.Drawing.Point(380, 18)
        Me.Radio聞取土塗１.Name = "Radio聞取土塗１"
        Me.Radio聞取土塗１.Size = New System.Drawing.Size(80, 16)
        Me.Radio聞取土塗１.TabIndex = 5
        Me.Radio聞取土塗１.Text = "聞取土塗１"
        Me.Radio聞取土塗１.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel4)
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(802, 534)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.GroupBox48)
        Me.Panel4.Controls.Add(Me.GroupBox47)
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(780, 123)
        Me.Panel4.TabIndex = 0
        '
        'GroupBox48
        '
        Me.GroupBox48.Controls.Add(Me.Label111)
        Me.GroupBox48.Controls.Add(Me.Label112)
        Me.GroupBox48.Controls.Add(Me.Radio地形状況４)
        Me.GroupBox48.Controls.Add(Me.Radio地形状況３)
        Me.GroupBox48.Controls.Add(Me.Radio地形状況２)
        Me.GroupBox48.Controls.Add(Me.Radio地形状況１)
        Me.GroupBox48.Controls.Add(Me.ShapeContainer5)
        Me.GroupBox48.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox48.Name = "GroupBox48"
        Me.GroupBox48.Size = New System.Drawing.Size(472, 42)
        Me.GroupBox48.TabIndex = 0
        Me.GroupBox48.Text = "GroupBox48"
        Me.GroupBox48.TabStop = False
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(6, 18)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(52, 12)
        Me.Label111.TabIndex = 0
        Me.Label111.Text = "Label111"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(64, 18)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(52, 12)
        Me.Label112.TabIndex = 1
        Me.Label112.Text = "Label112"
        '
        'Radio地形状況４
        '
        Me.Radio地形状況４.AutoSize = True
        Me.Radio地形状況４.Location = New System.Drawing.Point(122, 18)
        Me.Radio地形状況４.Name = "Radio地形状況４"
        Me.Radio地形状況４.Size = New System.Drawing.Size(80, 16)
        Me.Radio地形状況４.TabIndex = 2
        Me.Radio地形状況４.Text = "地形状況４"
        Me.Radio地形状況４.UseVisualStyleBackColor = True
        '
        'Radio地形状況３
        '
        Me.Radio地形状況３.AutoSize = True
        Me.Radio地形状況３.Location = New System.Drawing.Point(208, 18)
        Me.Radio地形状況３.Name = "Radio地形状況３"
        Me.Radio地形状況３.Size = New System.Drawing.Size(80, 16)
        Me.Radio地形状況３.TabIndex = 3
        Me.Radio地形状況３.Text = "地形状況３"
        Me.Radio地形状況３.UseVisualStyleBackColor = True
        '
        'Radio地形状況２
        '
        Me.Radio地形状況２.AutoSize = True
        Me.Radio地形状況２.Location = New System.Drawing.Point(294, 18)
        Me.Radio地形状況２.Name = "Radio地形状況２"
        Me.Radio地形状況２.Size = New System.Drawing.Size(80, 16)
        Me.Radio地形状況２.TabIndex = 4
        Me.Radio地形状況２.Text = "地形状況２"
        Me.Radio地形状況２.UseVisualStyleBackColor = True
        '
        'Radio地形状況１
        '
        Me.Radio地形状況１.AutoSize = True
        Me.Radio地形状況１.Location = New System.Drawing.Point(380, 18)
        Me.Radio地形状況１.Name = "Radio地形状況１"
        Me.Radio地形状況１.Size = New System.Drawing.Size(80, 16)
        Me.Radio地形状況１.TabIndex = 5
        Me.Radio地形状況１.Text = "地形状況１"
        Me.Radio地形状況１.UseVisualStyleBackColor = True
        '
        'ShapeContainer5
        '
        Me.ShapeContainer5.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer5.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer5.Name = "ShapeContainer5"
        Me.ShapeContainer5.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape54, Me.LineShape55, Me.LineShape56, Me.LineShape57, Me.LineShape58, Me.LineShape59})
        Me.ShapeContainer5.Size = New System.Drawing.Size(466, 23)
        Me.ShapeContainer5.TabIndex = 6
        Me.ShapeContainer5.TabStop = False
        '
        'LineShape54
        '
        Me.LineShape54.Name = "LineShape54"
        Me.LineShape54.X1 = 4
        Me.LineShape54.X2 = 460
        Me.LineShape54.Y1 = 15
        Me.LineShape54.Y2 = 15
        '
        'LineShape55
        '
        Me.LineShape55.Name = "LineShape55"
        Me.LineShape55.X1 = 4
        Me.LineShape55.X2 = 460
        Me.LineShape55.Y1 = 16
        Me.LineShape55.Y2 = 16
        '
        'LineShape56
        '
        Me.LineShape56.Name = "LineShape56"
        Me.LineShape56.X1 = 4
        Me.LineShape56.X2 = 460
        Me.LineShape56.Y1 = 18
        Me.LineShape56.Y2 = 18
        '
        'LineShape57
        '
        Me.LineShape57.Name = "LineShape57"
        Me.LineShape57.X1 = 4
        Me.LineShape57.X2 = 460
        Me.LineShape57.Y1 = 19
        Me.LineShape57.Y2 = 19
        '
        'LineShape58
        '
        Me.LineShape58.Name = "LineShape58"
        Me.LineShape58.X1 = 4
        Me.LineShape58.X2 = 460
        Me.LineShape58.Y1 = 21
        Me.LineShape58.Y2 = 21
        '
        'LineShape59
        '
        Me.LineShape59.Name = "LineShape59"
        Me.LineShape59.X1 = 4
        Me.LineShape59.X2 = 460
        Me.LineShape59.Y1 = 22
        Me.LineShape59.Y2 = 22
        '
        'GroupBox47
        '
        Me.GroupBox47.Controls.Add(Me.Label109)
        Me.GroupBox47.Controls.Add(Me.Label108)
        Me.GroupBox47.Controls.Add(Me.Label107)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況８)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況７)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況６)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況５)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況４)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況３)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況２)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況１)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況11)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況10)
        Me.GroupBox47.Controls.Add(Me.Radio地盤状況12)
        Me.GroupBox47.Controls.Add(Me.ShapeContainer4)
        Me.GroupBox47.Location = New System.Drawing.Point(3, 51)
        Me.GroupBox47.Name = "GroupBox47"
        Me.GroupBox47.Size = New System.Drawing.Size(702, 64)
        Me.GroupBox47.TabIndex = 1
        Me.GroupBox47.Text = "GroupBox47"
        Me.GroupBox47.TabStop = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(6, 18)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(52, 12)
        Me.Label109.TabIndex = 0
        Me.Label109.Text = "Label109"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(64, 18)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(52, 12)
        Me.Label108.TabIndex = 1
        Me.Label108.Text = "Label108"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(122, 18)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(52, 12)
        Me.Label107.TabIndex = 2
        Me.Label107.Text = "Label107"
        '
        'Radio地盤状況８
        '
        Me.Radio地盤状況８.AutoSize = True
        Me.Radio地盤状況８.Location = New System.Drawing.Point(180, 18)
        Me.Radio地盤状況８.Name = "Radio地盤状況８"
        Me.Radio地盤状況８.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況８.TabIndex = 3
        Me.Radio地盤状況８.Text = "地盤状況８"
        Me.Radio地盤状況８.UseVisualStyleBackColor = True
        '
        'Radio地盤状況７
        '
        Me.Radio地盤状況７.AutoSize = True
        Me.Radio地盤状況７.Location = New System.Drawing.Point(266, 18)
        Me.Radio地盤状況７.Name = "Radio地盤状況７"
        Me.Radio地盤状況７.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況７.TabIndex = 4
        Me.Radio地盤状況７.Text = "地盤状況７"
        Me.Radio地盤状況７.UseVisualStyleBackColor = True
        '
        'Radio地盤状況６
        '
        Me.Radio地盤状況６.AutoSize = True
        Me.Radio地盤状況６.Location = New System.Drawing.Point(352, 18)
        Me.Radio地盤状況６.Name = "Radio地盤状況６"
        Me.Radio地盤状況６.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況６.TabIndex = 5
        Me.Radio地盤状況６.Text = "地盤状況６"
        Me.Radio地盤状況６.UseVisualStyleBackColor = True
        '
        'Radio地盤状況５
        '
        Me.Radio地盤状況５.AutoSize = True
        Me.Radio地盤状況５.Location = New System.Drawing.Point(438, 18)
        Me.Radio地盤状況５.Name = "Radio地盤状況５"
        Me.Radio地盤状況５.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況５.TabIndex = 6
        Me.Radio地盤状況５.Text = "地盤状況５"
        Me.Radio地盤状況５.UseVisualStyleBackColor = True
        '
        'Radio地盤状況４
        '
        Me.Radio地盤状況４.AutoSize = True
        Me.Radio地盤状況４.Location = New System.Drawing.Point(524, 18)
        Me.Radio地盤状況４.Name = "Radio地盤状況４"
        Me.Radio地盤状況４.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況４.TabIndex = 7
        Me.Radio地盤状況４.Text = "地盤状況４"
        Me.Radio地盤状況４.UseVisualStyleBackColor = True
        '
        'Radio地盤状況３
        '
        Me.Radio地盤状況３.AutoSize = True
        Me.Radio地盤状況３.Location = New System.Drawing.Point(610, 18)
        Me.Radio地盤状況３.Name = "Radio地盤状況３"
        Me.Radio地盤状況３.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況３.TabIndex = 8
        Me.Radio地盤状況３.Text = "地盤状況３"
        Me.Radio地盤状況３.UseVisualStyleBackColor = True
        '
        'Radio地盤状況２
        '
        Me.Radio地盤状況２.AutoSize = True
        Me.Radio地盤状況２.Location = New System.Drawing.Point(6, 40)
        Me.Radio地盤状況２.Name = "Radio地盤状況２"
        Me.Radio地盤状況２.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況２.TabIndex = 9
        Me.Radio地盤状況２.Text = "地盤状況２"
        Me.Radio地盤状況２.UseVisualStyleBackColor = True
        '
        'Radio地盤状況１
        '
        Me.Radio地盤状況１.AutoSize = True
        Me.Radio地盤状況１.Location = New System.Drawing.Point(92, 40)
        Me.Radio地盤状況１.Name = "Radio地盤状況１"
        Me.Radio地盤状況１.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況１.TabIndex = 10
        Me.Radio地盤状況１.Text = "地盤状況１"
        Me.Radio地盤状況１.UseVisualStyleBackColor = True
        '
        'Radio地盤状況11
        '
        Me.Radio地盤状況11.AutoSize = True
        Me.Radio地盤状況11.Location = New System.Drawing.Point(178, 40)
        Me.Radio地盤状況11.Name = "Radio地盤状況11"
        Me.Radio地盤状況11.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況11.TabIndex = 11
        Me.Radio地盤状況11.Text = "地盤状況11"
        Me.Radio地盤状況11.UseVisualStyleBackColor = True
        '
        'Radio地盤状況10
        '
        Me.Radio地盤状況10.AutoSize = True
        Me.Radio地盤状況10.Location = New System.Drawing.Point(264, 40)
        Me.Radio地盤状況10.Name = "Radio地盤状況10"
        Me.Radio地盤状況10.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況10.TabIndex = 12
        Me.Radio地盤状況10.Text = "地盤状況10"
        Me.Radio地盤状況10.UseVisualStyleBackColor = True
        '
        'Radio地盤状況12
        '
        Me.Radio地盤状況12.AutoSize = True
        Me.Radio地盤状況12.Location = New System.Drawing.Point(350, 40)
        Me.Radio地盤状況12.Name = "Radio地盤状況12"
        Me.Radio地盤状況12.Size = New System.Drawing.Size(80, 16)
        Me.Radio地盤状況12.TabIndex = 13
        Me.Radio地盤状況12.Text = "地盤状況12"
        Me.Radio地盤状況12.UseVisualStyleBackColor = True
        '
        'ShapeContainer4
        '
        Me.ShapeContainer4.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer4.Name = "ShapeContainer4"
        Me.ShapeContainer4.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape52, Me.LineShape51, Me.LineShape50, Me.LineShape49, Me.LineShape48, Me.LineShape47, Me.LineShape46})
        Me.ShapeContainer4.Size = New System.Drawing.Size(696, 45)
        Me.ShapeContainer4.TabIndex = 14
        Me.ShapeContainer4.TabStop = False
        '
        'LineShape52
        '
        Me.LineShape52.Name = "LineShape52"
        Me.LineShape52.X1 = 4
        Me.LineShape52.X2 = 690
        Me.LineShape52.Y1 = 17
        Me.LineShape52.Y2 = 17
        '
        'LineShape51
        '
        Me.LineShape51.Name = "LineShape51"
        Me.LineShape51.X1 = 4
        Me.LineShape51.X2 = 690
        Me.LineShape51.Y1 = 20
        Me.LineShape51.Y2 = 20
        '
        'LineShape50
        '
        Me.LineShape50.Name = "LineShape50"
        Me.LineShape50.X1 = 4
        Me.LineShape50.X2 = 690
        Me.LineShape50.Y1 = 23
        Me.LineShape50.Y2 = 23
        '
        'LineShape49
        '
        Me.LineShape49.Name = "LineShape49"
        Me.LineShape49.X1 = 4
        Me.LineShape49.X2 = 690
        Me.LineShape49.Y1 = 26
        Me.LineShape49.Y2 = 26
        '
        'LineShape48
        '
        Me.LineShape48.Name = "LineShape48"
        Me.LineShape48.X1 = 4
        Me.LineShape48.X2 = 690
        Me.LineShape48.Y1 = 29
        Me.LineShape48.Y2 = 29
        '
        'LineShape47
        '
        Me.LineShape47.Name = "LineShape47"
        Me.LineShape47.X1 = 4
        Me.LineShape47.X2 = 690
        Me.LineShape47.Y1 = 32
        Me.LineShape47.Y2 = 32
        '
        'LineShape46
        '
        Me.LineShape46.Name = "LineShape46"
        Me.LineShape46.X1 = 4
        Me.LineShape46.X2 = 690
        Me.LineShape46.Y1 = 35
        Me.LineShape46.Y2 = 35
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel5)
        Me.TabPage5.AutoScroll = True
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(802, 534)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox50)
        Me.Panel5.Controls.Add(Me.GroupBox51)
        Me.Panel5.Controls.Add(Me.GroupBox49)
        Me.Panel5.Controls.Add(Me.GroupBox52)
        Me.Panel5.Controls.Add(Me.GroupBox53)
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(780, 682)
        Me.Panel5.TabIndex = 0
        '
        'GroupBox50
        '
        Me.GroupBox50.Controls.Add(Me.Label122)
        Me.GroupBox50.Controls.Add(Me.Label121)
        Me.GroupBox50.Controls.Add(Me.Label120)
        Me.GroupBox50.Controls.Add(Me.Label119)
        Me.GroupBox50.Controls.Add(Me.Label118)
        Me.GroupBox50.Controls.Add(Me.Label117)
        Me.GroupBox50.Controls.Add(Me.Label116)
        Me.GroupBox50.Controls.Add(Me.Label115)
        Me.GroupBox50.Controls.Add(Me.Label130)
        Me.GroupBox50.Controls.Add(Me.Label129)
        Me.GroupBox50.Controls.Add(Me.Label128)
        Me.GroupBox50.Controls.Add(Me.Label127)
        Me.GroupBox50.Controls.Add(Me.Label126)
        Me.GroupBox50.Controls.Add(Me.Label125)
        Me.GroupBox50.Controls.Add(Me.Label124)
        Me.GroupBox50.Controls.Add(Me.Label123)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck95)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck94)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck83)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck93)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck76)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck82)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck65)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck77)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck56)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck54)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck75)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck15)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck24)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck35)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck45)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck64)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck52)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck81)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck61)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck91)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck92)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck51)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck22)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck74)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck63)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck55)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck44)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck34)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck23)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck71)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck41)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck31)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck62)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck53)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck43)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck33)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck14)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck21)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck13)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck73)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck72)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck32)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck42)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck12)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck90)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck80)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck70)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck60)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck50)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck40)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck30)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck20)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck10)
        Me.GroupBox50.Controls.Add(Me.AgedStorageCheck11)
        Me.GroupBox50.Controls.Add(Me.ShapeContainer6)
        Me.GroupBox50.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox50.Name = "GroupBox50"
        Me.GroupBox50.Size = New System.Drawing.Size(766, 280)
        Me.GroupBox50.TabIndex = 0
        Me.GroupBox50.Text = "GroupBox50"
        Me.GroupBox50.TabStop = False
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(6, 18)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(52, 12)
        Me.Label122.TabIndex = 0
        Me.Label122.Text = "Label122"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(64, 18)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(52, 12)
        Me.Label121.TabIndex = 1
        Me.Label121.Text = "Label121"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(122, 18)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(52, 12)
        Me.Label120.TabIndex = 2
        Me.Label120.Text = "Label120"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(180, 18)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(52, 12)
        Me.Label119.TabIndex = 3
        Me.Label119.Text = "Label119"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(238, 18)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(52, 12)
        Me.Label118.TabIndex = 4
        Me.Label118.Text = "Label118"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(296, 18)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(52, 12)
        Me.Label117.TabIndex = 5
        Me.Label117.Text = "Label117"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(354, 18)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(52, 12)
        Me.Label116.TabIndex = 6
        Me.Label116.Text = "Label116"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(412, 18)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(52, 12)
        Me.Label115.TabIndex = 7
        Me.Label115.Text = "Label115"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(470, 18)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(52, 12)
        Me.Label130.TabIndex = 8
        Me.Label130.Text = "Label130"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(528, 18)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(52, 12)
        Me.Label129.TabIndex = 9
        Me.Label129.Text = "Label129"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(586, 18)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(52, 12)
        Me.Label128.TabIndex = 10
        Me.Label128.Text = "Label128"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(644, 18)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(52, 12)
        Me.Label127.TabIndex = 11
        Me.Label127.Text = "Label127"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(702, 18)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(52, 12)
        Me.Label126.TabIndex = 12
        Me.Label126.Text = "Label126"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(6, 36)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(52, 12)
        Me.Label125.TabIndex = 13
        Me.Label125.Text = "Label125"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(64, 36)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(52, 12)
        Me.Label124.TabIndex = 14
        Me.Label124.Text = "Label124"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(122, 36)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(52, 12)
        Me.Label123.TabIndex = 15
        Me.Label123.Text = "Label123"
        '
        'AgedStorageCheck95
        '
        Me.AgedStorageCheck95.AutoSize = False
        Me.AgedStorageCheck95.Location = New System.Drawing.Point(180, 36)
        Me.AgedStorageCheck95.Name = "AgedStorageCheck95"
        Me.AgedStorageCheck95.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck95.TabIndex = 16
        Me.AgedStorageCheck95.Text = "AgedStorageCheck95"
        Me.AgedStorageCheck95.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck94
        '
        Me.AgedStorageCheck94.AutoSize = False
        Me.AgedStorageCheck94.Location = New System.Drawing.Point(314, 36)
        Me.AgedStorageCheck94.Name = "AgedStorageCheck94"
        Me.AgedStorageCheck94.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck94.TabIndex = 17
        Me.AgedStorageCheck94.Text = "AgedStorageCheck94"
        Me.AgedStorageCheck94.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck83
        '
        Me.AgedStorageCheck83.AutoSize = False
        Me.AgedStorageCheck83.Location = New System.Drawing.Point(448, 36)
        Me.AgedStorageCheck83.Name = "AgedStorageCheck83"
        Me.AgedStorageCheck83.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck83.TabIndex = 18
        Me.AgedStorageCheck83.Text = "AgedStorageCheck83"
        Me.AgedStorageCheck83.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck93
        '
        Me.AgedStorageCheck93.AutoSize = True
        Me.AgedStorageCheck93.Location = New System.Drawing.Point(582, 36)
        Me.AgedStorageCheck93.Name = "AgedStorageCheck93"
        Me.AgedStorageCheck93.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck93.TabIndex = 19
        Me.AgedStorageCheck93.Text = "AgedStorageCheck93"
        Me.AgedStorageCheck93.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck76
        '
        Me.AgedStorageCheck76.AutoSize = False
        Me.AgedStorageCheck76.Location = New System.Drawing.Point(6, 58)
        Me.AgedStorageCheck76.Name = "AgedStorageCheck76"
        Me.AgedStorageCheck76.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck76.TabIndex = 20
        Me.AgedStorageCheck76.Text = "AgedStorageCheck76"
        Me.AgedStorageCheck76.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck82
        '
        Me.AgedStorageCheck82.AutoSize = False
        Me.AgedStorageCheck82.Location = New System.Drawing.Point(140, 58)
        Me.AgedStorageCheck82.Name = "AgedStorageCheck82"
        Me.AgedStorageCheck82.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck82.TabIndex = 21
        Me.AgedStorageCheck82.Text = "AgedStorageCheck82"
        Me.AgedStorageCheck82.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck65
        '
        Me.AgedStorageCheck65.AutoSize = False
        Me.AgedStorageCheck65.Location = New System.Drawing.Point(274, 58)
        Me.AgedStorageCheck65.Name = "AgedStorageCheck65"
        Me.AgedStorageCheck65.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck65.TabIndex = 22
        Me.AgedStorageCheck65.Text = "AgedStorageCheck65"
        Me.AgedStorageCheck65.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck77
        '
        Me.AgedStorageCheck77.AutoSize = False
        Me.AgedStorageCheck77.Location = New System.Drawing.Point(408, 58)
        Me.AgedStorageCheck77.Name = "AgedStorageCheck77"
        Me.AgedStorageCheck77.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck77.TabIndex = 23
        Me.AgedStorageCheck77.Text = "AgedStorageCheck77"
        Me.AgedStorageCheck77.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck56
        '
        Me.AgedStorageCheck56.AutoSize = True
        Me.AgedStorageCheck56.Location = New System.Drawing.Point(542, 58)
        Me.AgedStorageCheck56.Name = "AgedStorageCheck56"
        Me.AgedStorageCheck56.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck56.TabIndex = 24
        Me.AgedStorageCheck56.Text = "AgedStorageCheck56"
        Me.AgedStorageCheck56.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck54
        '
        Me.AgedStorageCheck54.AutoSize = False
        Me.AgedStorageCheck54.Location = New System.Drawing.Point(6, 80)
        Me.AgedStorageCheck54.Name = "AgedStorageCheck54"
        Me.AgedStorageCheck54.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck54.TabIndex = 25
        Me.AgedStorageCheck54.Text = "AgedStorageCheck54"
        Me.AgedStorageCheck54.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck75
        '
        Me.AgedStorageCheck75.AutoSize = False
        Me.AgedStorageCheck75.Location = New System.Drawing.Point(140, 80)
        Me.AgedStorageCheck75.Name = "AgedStorageCheck75"
        Me.AgedStorageCheck75.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck75.TabIndex = 26
        Me.AgedStorageCheck75.Text = "AgedStorageCheck75"
        Me.AgedStorageCheck75.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck15
        '
        Me.AgedStorageCheck15.AutoSize = False
        Me.AgedStorageCheck15.Location = New System.Drawing.Point(274, 80)
        Me.AgedStorageCheck15.Name = "AgedStorageCheck15"
        Me.AgedStorageCheck15.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck15.TabIndex = 27
        Me.AgedStorageCheck15.Text = "AgedStorageCheck15"
        Me.AgedStorageCheck15.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck24
        '
        Me.AgedStorageCheck24.AutoSize = False
        Me.AgedStorageCheck24.Location = New System.Drawing.Point(408, 80)
        Me.AgedStorageCheck24.Name = "AgedStorageCheck24"
        Me.AgedStorageCheck24.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck24.TabIndex = 28
        Me.AgedStorageCheck24.Text = "AgedStorageCheck24"
        Me.AgedStorageCheck24.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck35
        '
        Me.AgedStorageCheck35.AutoSize = True
        Me.AgedStorageCheck35.Location = New System.Drawing.Point(542, 80)
        Me.AgedStorageCheck35.Name = "AgedStorageCheck35"
        Me.AgedStorageCheck35.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck35.TabIndex = 29
        Me.AgedStorageCheck35.Text = "AgedStorageCheck35"
        Me.AgedStorageCheck35.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck45
        '
        Me.AgedStorageCheck45.AutoSize = False
        Me.AgedStorageCheck45.Location = New System.Drawing.Point(6, 102)
        Me.AgedStorageCheck45.Name = "AgedStorageCheck45"
        Me.AgedStorageCheck45.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck45.TabIndex = 30
        Me.AgedStorageCheck45.Text = "AgedStorageCheck45"
        Me.AgedStorageCheck45.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck64
        '
        Me.AgedStorageCheck64.AutoSize = False
        Me.AgedStorageCheck64.Location = New System.Drawing.Point(140, 102)
        Me.AgedStorageCheck64.Name = "AgedStorageCheck64"
        Me.AgedStorageCheck64.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck64.TabIndex = 31
        Me.AgedStorageCheck64.Text = "AgedStorageCheck64"
        Me.AgedStorageCheck64.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck52
        '
        Me.AgedStorageCheck52.AutoSize = False
        Me.AgedStorageCheck52.Location = New System.Drawing.Point(274, 102)
        Me.AgedStorageCheck52.Name = "AgedStorageCheck52"
        Me.AgedStorageCheck52.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck52.TabIndex = 32
        Me.AgedStorageCheck52.Text = "AgedStorageCheck52"
        Me.AgedStorageCheck52.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck81
        '
        Me.AgedStorageCheck81.AutoSize = False
        Me.AgedStorageCheck81.Location = New System.Drawing.Point(408, 102)
        Me.AgedStorageCheck81.Name = "AgedStorageCheck81"
        Me.AgedStorageCheck81.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck81.TabIndex = 33
        Me.AgedStorageCheck81.Text = "AgedStorageCheck81"
        Me.AgedStorageCheck81.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck61
        '
        Me.AgedStorageCheck61.AutoSize = True
        Me.AgedStorageCheck61.Location = New System.Drawing.Point(542, 102)
        Me.AgedStorageCheck61.Name = "AgedStorageCheck61"
        Me.AgedStorageCheck61.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck61.TabIndex = 34
        Me.AgedStorageCheck61.Text = "AgedStorageCheck61"
        Me.AgedStorageCheck61.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck91
        '
        Me.AgedStorageCheck91.AutoSize = False
        Me.AgedStorageCheck91.Location = New System.Drawing.Point(6, 124)
        Me.AgedStorageCheck91.Name = "AgedStorageCheck91"
        Me.AgedStorageCheck91.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck91.TabIndex = 35
        Me.AgedStorageCheck91.Text = "AgedStorageCheck91"
        Me.AgedStorageCheck91.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck92
        '
        Me.AgedStorageCheck92.AutoSize = False
        Me.AgedStorageCheck92.Location = New System.Drawing.Point(140, 124)
        Me.AgedStorageCheck92.Name = "AgedStorageCheck92"
        Me.AgedStorageCheck92.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck92.TabIndex = 36
        Me.AgedStorageCheck92.Text = "AgedStorageCheck92"
        Me.AgedStorageCheck92.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck51
        '
        Me.AgedStorageCheck51.AutoSize = False
        Me.AgedStorageCheck51.Location = New System.Drawing.Point(274, 124)
        Me.AgedStorageCheck51.Name = "AgedStorageCheck51"
        Me.AgedStorageCheck51.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck51.TabIndex = 37
        Me.AgedStorageCheck51.Text = "AgedStorageCheck51"
        Me.AgedStorageCheck51.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck22
        '
        Me.AgedStorageCheck22.AutoSize = False
        Me.AgedStorageCheck22.Location = New System.Drawing.Point(408, 124)
        Me.AgedStorageCheck22.Name = "AgedStorageCheck22"
        Me.AgedStorageCheck22.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck22.TabIndex = 38
        Me.AgedStorageCheck22.Text = "AgedStorageCheck22"
        Me.AgedStorageCheck22.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck74
        '
        Me.AgedStorageCheck74.AutoSize = True
        Me.AgedStorageCheck74.Location = New System.Drawing.Point(542, 124)
        Me.AgedStorageCheck74.Name = "AgedStorageCheck74"
        Me.AgedStorageCheck74.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck74.TabIndex = 39
        Me.AgedStorageCheck74.Text = "AgedStorageCheck74"
        Me.AgedStorageCheck74.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck63
        '
        Me.AgedStorageCheck63.AutoSize = False
        Me.AgedStorageCheck63.Location = New System.Drawing.Point(6, 146)
        Me.AgedStorageCheck63.Name = "AgedStorageCheck63"
        Me.AgedStorageCheck63.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck63.TabIndex = 40
        Me.AgedStorageCheck63.Text = "AgedStorageCheck63"
        Me.AgedStorageCheck63.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck55
        '
        Me.AgedStorageCheck55.AutoSize = False
        Me.AgedStorageCheck55.Location = New System.Drawing.Point(140, 146)
        Me.AgedStorageCheck55.Name = "AgedStorageCheck55"
        Me.AgedStorageCheck55.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck55.TabIndex = 41
        Me.AgedStorageCheck55.Text = "AgedStorageCheck55"
        Me.AgedStorageCheck55.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck44
        '
        Me.AgedStorageCheck44.AutoSize = False
        Me.AgedStorageCheck44.Location = New System.Drawing.Point(274, 146)
        Me.AgedStorageCheck44.Name = "AgedStorageCheck44"
        Me.AgedStorageCheck44.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck44.TabIndex = 42
        Me.AgedStorageCheck44.Text = "AgedStorageCheck44"
        Me.AgedStorageCheck44.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck34
        '
        Me.AgedStorageCheck34.AutoSize = False
        Me.AgedStorageCheck34.Location = New System.Drawing.Point(408, 146)
        Me.AgedStorageCheck34.Name = "AgedStorageCheck34"
        Me.AgedStorageCheck34.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck34.TabIndex = 43
        Me.AgedStorageCheck34.Text = "AgedStorageCheck34"
        Me.AgedStorageCheck34.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck23
        '
        Me.AgedStorageCheck23.AutoSize = True
        Me.AgedStorageCheck23.Location = New System.Drawing.Point(542, 146)
        Me.AgedStorageCheck23.Name = "AgedStorageCheck23"
        Me.AgedStorageCheck23.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck23.TabIndex = 44
        Me.AgedStorageCheck23.Text = "AgedStorageCheck23"
        Me.AgedStorageCheck23.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck71
        '
        Me.AgedStorageCheck71.AutoSize = False
        Me.AgedStorageCheck71.Location = New System.Drawing.Point(6, 168)
        Me.AgedStorageCheck71.Name = "AgedStorageCheck71"
        Me.AgedStorageCheck71.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck71.TabIndex = 45
        Me.AgedStorageCheck71.Text = "AgedStorageCheck71"
        Me.AgedStorageCheck71.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck41
        '
        Me.AgedStorageCheck41.AutoSize = False
        Me.AgedStorageCheck41.Location = New System.Drawing.Point(140, 168)
        Me.AgedStorageCheck41.Name = "AgedStorageCheck41"
        Me.AgedStorageCheck41.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck41.TabIndex = 46
        Me.AgedStorageCheck41.Text = "AgedStorageCheck41"
        Me.AgedStorageCheck41.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck31
        '
        Me.AgedStorageCheck31.AutoSize = False
        Me.AgedStorageCheck31.Location = New System.Drawing.Point(274, 168)
        Me.AgedStorageCheck31.Name = "AgedStorageCheck31"
        Me.AgedStorageCheck31.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck31.TabIndex = 47
        Me.AgedStorageCheck31.Text = "AgedStorageCheck31"
        Me.AgedStorageCheck31.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck62
        '
        Me.AgedStorageCheck62.AutoSize = False
        Me.AgedStorageCheck62.Location = New System.Drawing.Point(408, 168)
        Me.AgedStorageCheck62.Name = "AgedStorageCheck62"
        Me.AgedStorageCheck62.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck62.TabIndex = 48
        Me.AgedStorageCheck62.Text = "AgedStorageCheck62"
        Me.AgedStorageCheck62.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck53
        '
        Me.AgedStorageCheck53.AutoSize = True
        Me.AgedStorageCheck53.Location = New System.Drawing.Point(542, 168)
        Me.AgedStorageCheck53.Name = "AgedStorageCheck53"
        Me.AgedStorageCheck53.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck53.TabIndex = 49
        Me.AgedStorageCheck53.Text = "AgedStorageCheck53"
        Me.AgedStorageCheck53.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck43
        '
        Me.AgedStorageCheck43.AutoSize = False
        Me.AgedStorageCheck43.Location = New System.Drawing.Point(6, 190)
        Me.AgedStorageCheck43.Name = "AgedStorageCheck43"
        Me.AgedStorageCheck43.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck43.TabIndex = 50
        Me.AgedStorageCheck43.Text = "AgedStorageCheck43"
        Me.AgedStorageCheck43.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck33
        '
        Me.AgedStorageCheck33.AutoSize = False
        Me.AgedStorageCheck33.Location = New System.Drawing.Point(140, 190)
        Me.AgedStorageCheck33.Name = "AgedStorageCheck33"
        Me.AgedStorageCheck33.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck33.TabIndex = 51
        Me.AgedStorageCheck33.Text = "AgedStorageCheck33"
        Me.AgedStorageCheck33.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck14
        '
        Me.AgedStorageCheck14.AutoSize = False
        Me.AgedStorageCheck14.Location = New System.Drawing.Point(274, 190)
        Me.AgedStorageCheck14.Name = "AgedStorageCheck14"
        Me.AgedStorageCheck14.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck14.TabIndex = 52
        Me.AgedStorageCheck14.Text = "AgedStorageCheck14"
        Me.AgedStorageCheck14.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck21
        '
        Me.AgedStorageCheck21.AutoSize = False
        Me.AgedStorageCheck21.Location = New System.Drawing.Point(408, 190)
        Me.AgedStorageCheck21.Name = "AgedStorageCheck21"
        Me.AgedStorageCheck21.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck21.TabIndex = 53
        Me.AgedStorageCheck21.Text = "AgedStorageCheck21"
        Me.AgedStorageCheck21.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck13
        '
        Me.AgedStorageCheck13.AutoSize = True
        Me.AgedStorageCheck13.Location = New System.Drawing.Point(542, 190)
        Me.AgedStorageCheck13.Name = "AgedStorageCheck13"
        Me.AgedStorageCheck13.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck13.TabIndex = 54
        Me.AgedStorageCheck13.Text = "AgedStorageCheck13"
        Me.AgedStorageCheck13.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck73
        '
        Me.AgedStorageCheck73.AutoSize = False
        Me.AgedStorageCheck73.Location = New System.Drawing.Point(6, 212)
        Me.AgedStorageCheck73.Name = "AgedStorageCheck73"
        Me.AgedStorageCheck73.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck73.TabIndex = 55
        Me.AgedStorageCheck73.Text = "AgedStorageCheck73"
        Me.AgedStorageCheck73.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck72
        '
        Me.AgedStorageCheck72.AutoSize = False
        Me.AgedStorageCheck72.Location = New System.Drawing.Point(140, 212)
        Me.AgedStorageCheck72.Name = "AgedStorageCheck72"
        Me.AgedStorageCheck72.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck72.TabIndex = 56
        Me.AgedStorageCheck72.Text = "AgedStorageCheck72"
        Me.AgedStorageCheck72.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck32
        '
        Me.AgedStorageCheck32.AutoSize = False
        Me.AgedStorageCheck32.Location = New System.Drawing.Point(274, 212)
        Me.AgedStorageCheck32.Name = "AgedStorageCheck32"
        Me.AgedStorageCheck32.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck32.TabIndex = 57
        Me.AgedStorageCheck32.Text = "AgedStorageCheck32"
        Me.AgedStorageCheck32.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck42
        '
        Me.AgedStorageCheck42.AutoSize = False
        Me.AgedStorageCheck42.Location = New System.Drawing.Point(408, 212)
        Me.AgedStorageCheck42.Name = "AgedStorageCheck42"
        Me.AgedStorageCheck42.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck42.TabIndex = 58
        Me.AgedStorageCheck42.Text = "AgedStorageCheck42"
        Me.AgedStorageCheck42.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck12
        '
        Me.AgedStorageCheck12.AutoSize = True
        Me.AgedStorageCheck12.Location = New System.Drawing.Point(542, 212)
        Me.AgedStorageCheck12.Name = "AgedStorageCheck12"
        Me.AgedStorageCheck12.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck12.TabIndex = 59
        Me.AgedStorageCheck12.Text = "AgedStorageCheck12"
        Me.AgedStorageCheck12.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck90
        '
        Me.AgedStorageCheck90.AutoSize = False
        Me.AgedStorageCheck90.Location = New System.Drawing.Point(6, 234)
        Me.AgedStorageCheck90.Name = "AgedStorageCheck90"
        Me.AgedStorageCheck90.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck90.TabIndex = 60
        Me.AgedStorageCheck90.Text = "AgedStorageCheck90"
        Me.AgedStorageCheck90.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck80
        '
        Me.AgedStorageCheck80.AutoSize = False
        Me.AgedStorageCheck80.Location = New System.Drawing.Point(140, 234)
        Me.AgedStorageCheck80.Name = "AgedStorageCheck80"
        Me.AgedStorageCheck80.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck80.TabIndex = 61
        Me.AgedStorageCheck80.Text = "AgedStorageCheck80"
        Me.AgedStorageCheck80.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck70
        '
        Me.AgedStorageCheck70.AutoSize = False
        Me.AgedStorageCheck70.Location = New System.Drawing.Point(274, 234)
        Me.AgedStorageCheck70.Name = "AgedStorageCheck70"
        Me.AgedStorageCheck70.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck70.TabIndex = 62
        Me.AgedStorageCheck70.Text = "AgedStorageCheck70"
        Me.AgedStorageCheck70.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck60
        '
        Me.AgedStorageCheck60.AutoSize = False
        Me.AgedStorageCheck60.Location = New System.Drawing.Point(408, 234)
        Me.AgedStorageCheck60.Name = "AgedStorageCheck60"
        Me.AgedStorageCheck60.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck60.TabIndex = 63
        Me.AgedStorageCheck60.Text = "AgedStorageCheck60"
        Me.AgedStorageCheck60.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck50
        '
        Me.AgedStorageCheck50.AutoSize = True
        Me.AgedStorageCheck50.Location = New System.Drawing.Point(542, 234)
        Me.AgedStorageCheck50.Name = "AgedStorageCheck50"
        Me.AgedStorageCheck50.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck50.TabIndex = 64
        Me.AgedStorageCheck50.Text = "AgedStorageCheck50"
        Me.AgedStorageCheck50.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck40
        '
        Me.AgedStorageCheck40.AutoSize = False
        Me.AgedStorageCheck40.Location = New System.Drawing.Point(6, 256)
        Me.AgedStorageCheck40.Name = "AgedStorageCheck40"
        Me.AgedStorageCheck40.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck40.TabIndex = 65
        Me.AgedStorageCheck40.Text = "AgedStorageCheck40"
        Me.AgedStorageCheck40.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck30
        '
        Me.AgedStorageCheck30.AutoSize = False
        Me.AgedStorageCheck30.Location = New System.Drawing.Point(140, 256)
        Me.AgedStorageCheck30.Name = "AgedStorageCheck30"
        Me.AgedStorageCheck30.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck30.TabIndex = 66
        Me.AgedStorageCheck30.Text = "AgedStorageCheck30"
        Me.AgedStorageCheck30.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck20
        '
        Me.AgedStorageCheck20.AutoSize = False
        Me.AgedStorageCheck20.Location = New System.Drawing.Point(274, 256)
        Me.AgedStorageCheck20.Name = "AgedStorageCheck20"
        Me.AgedStorageCheck20.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck20.TabIndex = 67
        Me.AgedStorageCheck20.Text = "AgedStorageCheck20"
        Me.AgedStorageCheck20.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck10
        '
        Me.AgedStorageCheck10.AutoSize = False
        Me.AgedStorageCheck10.Location = New System.Drawing.Point(408, 256)
        Me.AgedStorageCheck10.Name = "AgedStorageCheck10"
        Me.AgedStorageCheck10.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck10.TabIndex = 68
        Me.AgedStorageCheck10.Text = "AgedStorageCheck10"
        Me.AgedStorageCheck10.UseVisualStyleBackColor = True
        '
        'AgedStorageCheck11
        '
        Me.AgedStorageCheck11.AutoSize = True
        Me.AgedStorageCheck11.Location = New System.Drawing.Point(542, 256)
        Me.AgedStorageCheck11.Name = "AgedStorageCheck11"
        Me.AgedStorageCheck11.Size = New System.Drawing.Size(128, 16)
        Me.AgedStorageCheck11.TabIndex = 69
        Me.AgedStorageCheck11.Text = "AgedStorageCheck11"
        Me.AgedStorageCheck11.UseVisualStyleBackColor = True
        '
        'ShapeContainer6
        '
        Me.ShapeContainer6.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer6.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer6.Name = "ShapeContainer6"
        Me.ShapeContainer6.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape68, Me.LineShape67, Me.LineShape66, Me.LineShape65, Me.LineShape64, Me.LineShape63, Me.LineShape62, Me.LineShape61, Me.LineShape60, Me.LineShape53, Me.LineShape75, Me.LineShape74, Me.LineShape73, Me.LineShape72, Me.LineShape71, Me.LineShape70, Me.LineShape69})
        Me.ShapeContainer6.Size = New System.Drawing.Size(760, 261)
        Me.ShapeContainer6.TabIndex = 70
        Me.ShapeContainer6.TabStop = False
        '
        'LineShape68
        '
        Me.LineShape68.Name = "LineShape68"
        Me.LineShape68.X1 = 4
        Me.LineShape68.X2 = 754
        Me.LineShape68.Y1 = 27
        Me.LineShape68.Y2 = 27
        '
        'LineShape67
        '
        Me.LineShape67.Name = "LineShape67"
        Me.LineShape67.X1 = 4
        Me.LineShape67.X2 = 754
        Me.LineShape67.Y1 = 40
        Me.LineShape67.Y2 = 40
        '
        'LineShape66
        '
        Me.LineShape66.Name = "LineShape66"
        Me.LineShape66.X1 = 4
        Me.LineShape66.X2 = 754
        Me.LineShape66.Y1 = 54
        Me.LineShape66.Y2 = 54
        '
        'LineShape65
        '
        Me.LineShape65.Name = "LineShape65"
        Me.LineShape65.X1 = 4
        Me.LineShape65.X2 = 754
        Me.LineShape65.Y1 = 67
        Me.LineShape65.Y2 = 67
        '
        'LineShape64
        '
        Me.LineShape64.Name = "LineShape64"
        Me.LineShape64.X1 = 4
        Me.LineShape64.X2 = 754
        Me.LineShape64.Y1 = 80
        Me.LineShape64.Y2 = 80
        '
        'LineShape63
        '
        Me.LineShape63.Name = "LineShape63"
        Me.LineShape63.X1 = 4
        Me.LineShape63.X2 = 754
        Me.LineShape63.Y1 = 94
        Me.LineShape63.Y2 = 94
        '
        'LineShape62
        '
        Me.LineShape62.Name = "LineShape62"
        Me.LineShape62.X1 = 4
        Me.LineShape62.X2 = 754
        Me.LineShape62.Y1 = 107
        Me.LineShape62.Y2 = 107
        '
        'LineShape61
        '
        Me.LineShape61.Name = "LineShape61"
        Me.LineShape61.X1 = 4
        Me.LineShape61.X2 = 754
        Me.LineShape61.Y1 = 121
        Me.LineShape61.Y2 = 121
        '
        'LineShape60
        '
        Me.LineShape60.Name = "LineShape60"
        Me.LineShape60.X1 = 4
        Me.LineShape60.X2 = 754
        Me.LineShape60.Y1 = 134
        Me.LineShape60.Y2 = 134
        '
        'LineShape53
        '
        Me.LineShape53.Name = "LineShape53"
        Me.LineShape53.X1 = 4
        Me.LineShape53.X2 = 754
        Me.LineShape53.Y1 = 147
        Me.LineShape53.Y2 = 147
        '
        'LineShape75
        '
        Me.LineShape75.Name = "LineShape75"
        Me.LineShape75.X1 = 4
        Me.LineShape75.X2 = 754
        Me.LineShape75.Y1 = 161
        Me.LineShape75.Y2 = 161
        '
        'LineShape74
        '
        Me.LineShape74.Name = "LineShape74"
        Me.LineShape74.X1 = 4
        Me.LineShape74.X2 = 754
        Me.LineShape74.Y1 = 174
        Me.LineShape74.Y2 = 174
        '
        'LineShape73
        '
        Me.LineShape73.Name = "LineShape73"
        Me.LineShape73.X1 = 4
        Me.LineShape73.X2 = 754
        Me.LineShape73.Y1 = 188
        Me.LineShape73.Y2 = 188
        '
        'LineShape72
        '
        Me.LineShape72.Name = "LineShape72"
        Me.LineShape72.X1 = 4
        Me.LineShape72.X2 = 754
        Me.LineShape72.Y1 = 201
        Me.LineShape72.Y2 = 201
        '
        'LineShape71
        '
        Me.LineShape71.Name = "LineShape71"
        Me.LineShape71.X1 = 4
        Me.LineShape71.X2 = 754
        Me.LineShape71.Y1 = 214
        Me.LineShape71.Y2 = 214
        '
        'LineShape70
        '
        Me.LineShape70.Name = "LineShape70"
        Me.LineShape70.X1 = 4
        Me.LineShape70.X2 = 754
        Me.LineShape70.Y1 = 228
        Me.LineShape70.Y2 = 228
        '
        'LineShape69
        '
        Me.LineShape69.Name = "LineShape69"
        Me.LineShape69.X1 = 4
        Me.LineShape69.X2 = 754
        Me.LineShape69.Y1 = 241
        Me.LineShape69.Y2 = 241
        '
        'GroupBox51
        '
        Me.GroupBox51.Controls.Add(Me.Label114)
        Me.GroupBox51.Controls.Add(Me.Text老朽外存事象)
        Me.GroupBox51.Controls.Add(Me.Button存在部位クリア)
        Me.GroupBox51.Location = New System.Drawing.Point(3, 289)
        Me.GroupBox51.Name = "GroupBox51"
        Me.GroupBox51.Size = New System.Drawing.Size(258, 49)
        Me.GroupBox51.TabIndex = 1
        Me.GroupBox51.Text = "GroupBox51"
        Me.GroupBox51.TabStop = False
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(6, 18)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(52, 12)
        Me.Label114.TabIndex = 0
        Me.Label114.Text = "Label114"
        '
        'Text老朽外存事象
        '
        Me.Text老朽外存事象.Location = New System.Drawing.Point(64, 18)
        Me.Text老朽外存事象.Name = "Text老朽外存事象"
        Me.Text老朽外存事象.Size = New System.Drawing.Size(80, 19)
        Me.Text老朽外存事象.TabIndex = 1
        '
        'Button存在部位クリア
        '
        Me.Button存在部位クリア.Location = New System.Drawing.Point(150, 18)
        Me.Button存在部位クリア.Name = "Button存在部位クリア"
        Me.Button存在部位クリア.Size = New System.Drawing.Size(96, 23)
        Me.Button存在部位クリア.TabIndex = 2
        Me.Button存在部位クリア.Text = "存在部位クリア"
        Me.Button存在部位クリア.UseVisualStyleBackColor = True
        '
        'GroupBox49
        '
        Me.GroupBox49.Controls.Add(Me.Label110)
        Me.GroupBox49.Controls.Add(Me.Label113)
        Me.GroupBox49.Controls.Add(Me.Text伝統柱寸法)
        Me.GroupBox49.Controls.Add(Me.Check伝統構法２)
        Me.GroupBox49.Controls.Add(Me.Check伝統構法１)
        Me.GroupBox49.Location = New System.Drawing.Point(267, 289)
        Me.GroupBox49.Name = "GroupBox49"
        Me.GroupBox49.Size = New System.Drawing.Size(386, 45)
        Me.GroupBox49.TabIndex = 2
        Me.GroupBox49.Text = "GroupBox49"
        Me.GroupBox49.TabStop = False
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(6, 18)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(52, 12)
        Me.Label110.TabIndex = 0
        Me.Label110.Text = "Label110"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(64, 18)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(52, 12)
        Me.Label113.TabIndex = 1
        Me.Label113.Text = "Label113"
        '
        'Text伝統柱寸法
        '
        Me.Text伝統柱寸法.Location = New System.Drawing.Point(122, 18)
        Me.Text伝統柱寸法.Name = "Text伝統柱寸法"
        Me.Text伝統柱寸法.Size = New System.Drawing.Size(80, 19)
        Me.Text伝統柱寸法.TabIndex = 2
        '
        'Check伝統構法２
        '
        Me.Check伝統構法２.AutoSize = True
        Me.Check伝統構法２.Location = New System.Drawing.Point(208, 18)
        Me.Check伝統構法２.Name = "Check伝統構法２"
        Me.Check伝統構法２.Size = New System.Drawing.Size(80, 16)
        Me.Check伝統構法２.TabIndex = 3
        Me.Check伝統構法２.Text = "伝統構法２"
        Me.Check伝統構法２.UseVisualStyleBackColor = True
        '
        'Check伝統構法１
        '
        Me.Check伝統構法１.AutoSize = True
        Me.Check伝統構法１.Location = New System.Drawing.Point(294, 18)
        Me.Check伝統構法１.Name = "Check伝統構法１"
        Me.Check伝統構法１.Size = New System.Drawing.Size(80, 16)
        Me.Check伝統構法１.TabIndex = 4
        Me.Check伝統構法１.Text = "伝統構法１"
        Me.Check伝統構法１.UseVisualStyleBackColor = True
        '
        'GroupBox52
        '
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck44)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck43)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck52)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck36)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck42)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck25)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck37)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck16)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck14)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck35)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck24)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck12)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck41)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck21)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck51)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck11)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck34)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck23)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck15)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck31)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck22)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck13)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck33)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck32)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck50)
        Me.GroupBox52.Controls.Add(Me.AgedStorageBCheck40)
        Me.GroupBox52.Controls.Add(Me.Check老朽Ｂ存３０)
        Me.GroupBox52.Controls.Add(Me.Check老朽Ｂ存２０)
        Me.GroupBox52.Controls.Add(Me.Check老朽Ｂ存１０)
        Me.GroupBox52.Controls.Add(Me.Text老朽Ｂ存事象)
        Me.GroupBox52.Controls.Add(Me.Label132)
        Me.GroupBox52.Controls.Add(Me.Label133)
        Me.GroupBox52.Controls.Add(Me.Label134)
        Me.GroupBox52.Controls.Add(Me.Label135)
        Me.GroupBox52.Controls.Add(Me.Label136)
        Me.GroupBox52.Controls.Add(Me.Label137)
        Me.GroupBox52.Controls.Add(Me.Label138)
        Me.GroupBox52.Controls.Add(Me.Label144)
        Me.GroupBox52.Controls.Add(Me.Label145)
        Me.GroupBox52.Controls.Add(Me.Label146)
        Me.GroupBox52.Controls.Add(Me.Label147)
        Me.GroupBox52.Controls.Add(Me.ShapeContainer7)
        Me.GroupBox52.Location = New System.Drawing.Point(3, 344)
        Me.GroupBox52.Name = "GroupBox52"
        Me.GroupBox52.Size = New System.Drawing.Size(764, 173)
        Me.GroupBox52.TabIndex = 3
        Me.GroupBox52.Text = "GroupBox52"
        Me.GroupBox52.TabStop = False
        '
        'AgedStorageBCheck44
        '
        Me.AgedStorageBCheck44.AutoSize = False
        Me.AgedStorageBCheck44.Location = New System.Drawing.Point(6, 18)
        Me.AgedStorageBCheck44.Name = "AgedStorageBCheck44"
        Me.AgedStorageBCheck44.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck44.TabIndex = 0
        Me.AgedStorageBCheck44.Text = "AgedStorageBCheck44"
        Me.AgedStorageBCheck44.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck43
        '
        Me.AgedStorageBCheck43.AutoSize = False
        Me.AgedStorageBCheck43.Location = New System.Drawing.Point(146, 18)
        Me.AgedStorageBCheck43.Name = "AgedStorageBCheck43"
        Me.AgedStorageBCheck43.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck43.TabIndex = 1
        Me.AgedStorageBCheck43.Text = "AgedStorageBCheck43"
        Me.AgedStorageBCheck43.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck52
        '
        Me.AgedStorageBCheck52.AutoSize = False
        Me.AgedStorageBCheck52.Location = New System.Drawing.Point(286, 18)
        Me.AgedStorageBCheck52.Name = "AgedStorageBCheck52"
        Me.AgedStorageBCheck52.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck52.TabIndex = 2
        Me.AgedStorageBCheck52.Text = "AgedStorageBCheck52"
        Me.AgedStorageBCheck52.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck36
        '
        Me.AgedStorageBCheck36.AutoSize = False
        Me.AgedStorageBCheck36.Location = New System.Drawing.Point(426, 18)
        Me.AgedStorageBCheck36.Name = "AgedStorageBCheck36"
        Me.AgedStorageBCheck36.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck36.TabIndex = 3
        Me.AgedStorageBCheck36.Text = "AgedStorageBCheck36"
        Me.AgedStorageBCheck36.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck42
        '
        Me.AgedStorageBCheck42.AutoSize = True
        Me.AgedStorageBCheck42.Location = New System.Drawing.Point(566, 18)
        Me.AgedStorageBCheck42.Name = "AgedStorageBCheck42"
        Me.AgedStorageBCheck42.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck42.TabIndex = 4
        Me.AgedStorageBCheck42.Text = "AgedStorageBCheck42"
        Me.AgedStorageBCheck42.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck25
        '
        Me.AgedStorageBCheck25.AutoSize = False
        Me.AgedStorageBCheck25.Location = New System.Drawing.Point(6, 40)
        Me.AgedStorageBCheck25.Name = "AgedStorageBCheck25"
        Me.AgedStorageBCheck25.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck25.TabIndex = 5
        Me.AgedStorageBCheck25.Text = "AgedStorageBCheck25"
        Me.AgedStorageBCheck25.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck37
        '
        Me.AgedStorageBCheck37.AutoSize = False
        Me.AgedStorageBCheck37.Location = New System.Drawing.Point(146, 40)
        Me.AgedStorageBCheck37.Name = "AgedStorageBCheck37"
        Me.AgedStorageBCheck37.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck37.TabIndex = 6
        Me.AgedStorageBCheck37.Text = "AgedStorageBCheck37"
        Me.AgedStorageBCheck37.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck16
        '
        Me.AgedStorageBCheck16.AutoSize = False
        Me.AgedStorageBCheck16.Location = New System.Drawing.Point(286, 40)
        Me.AgedStorageBCheck16.Name = "AgedStorageBCheck16"
        Me.AgedStorageBCheck16.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck16.TabIndex = 7
        Me.AgedStorageBCheck16.Text = "AgedStorageBCheck16"
        Me.AgedStorageBCheck16.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck14
        '
        Me.AgedStorageBCheck14.AutoSize = False
        Me.AgedStorageBCheck14.Location = New System.Drawing.Point(426, 40)
        Me.AgedStorageBCheck14.Name = "AgedStorageBCheck14"
        Me.AgedStorageBCheck14.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck14.TabIndex = 8
        Me.AgedStorageBCheck14.Text = "AgedStorageBCheck14"
        Me.AgedStorageBCheck14.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck35
        '
        Me.AgedStorageBCheck35.AutoSize = True
        Me.AgedStorageBCheck35.Location = New System.Drawing.Point(566, 40)
        Me.AgedStorageBCheck35.Name = "AgedStorageBCheck35"
        Me.AgedStorageBCheck35.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck35.TabIndex = 9
        Me.AgedStorageBCheck35.Text = "AgedStorageBCheck35"
        Me.AgedStorageBCheck35.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck24
        '
        Me.AgedStorageBCheck24.AutoSize = False
        Me.AgedStorageBCheck24.Location = New System.Drawing.Point(6, 62)
        Me.AgedStorageBCheck24.Name = "AgedStorageBCheck24"
        Me.AgedStorageBCheck24.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck24.TabIndex = 10
        Me.AgedStorageBCheck24.Text = "AgedStorageBCheck24"
        Me.AgedStorageBCheck24.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck12
        '
        Me.AgedStorageBCheck12.AutoSize = False
        Me.AgedStorageBCheck12.Location = New System.Drawing.Point(146, 62)
        Me.AgedStorageBCheck12.Name = "AgedStorageBCheck12"
        Me.AgedStorageBCheck12.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck12.TabIndex = 11
        Me.AgedStorageBCheck12.Text = "AgedStorageBCheck12"
        Me.AgedStorageBCheck12.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck41
        '
        Me.AgedStorageBCheck41.AutoSize = False
        Me.AgedStorageBCheck41.Location = New System.Drawing.Point(286, 62)
        Me.AgedStorageBCheck41.Name = "AgedStorageBCheck41"
        Me.AgedStorageBCheck41.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck41.TabIndex = 12
        Me.AgedStorageBCheck41.Text = "AgedStorageBCheck41"
        Me.AgedStorageBCheck41.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck21
        '
        Me.AgedStorageBCheck21.AutoSize = False
        Me.AgedStorageBCheck21.Location = New System.Drawing.Point(426, 62)
        Me.AgedStorageBCheck21.Name = "AgedStorageBCheck21"
        Me.AgedStorageBCheck21.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck21.TabIndex = 13
        Me.AgedStorageBCheck21.Text = "AgedStorageBCheck21"
        Me.AgedStorageBCheck21.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck51
        '
        Me.AgedStorageBCheck51.AutoSize = True
        Me.AgedStorageBCheck51.Location = New System.Drawing.Point(566, 62)
        Me.AgedStorageBCheck51.Name = "AgedStorageBCheck51"
        Me.AgedStorageBCheck51.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck51.TabIndex = 14
        Me.AgedStorageBCheck51.Text = "AgedStorageBCheck51"
        Me.AgedStorageBCheck51.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck11
        '
        Me.AgedStorageBCheck11.AutoSize = False
        Me.AgedStorageBCheck11.Location = New System.Drawing.Point(6, 84)
        Me.AgedStorageBCheck11.Name = "AgedStorageBCheck11"
        Me.AgedStorageBCheck11.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck11.TabIndex = 15
        Me.AgedStorageBCheck11.Text = "AgedStorageBCheck11"
        Me.AgedStorageBCheck11.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck34
        '
        Me.AgedStorageBCheck34.AutoSize = False
        Me.AgedStorageBCheck34.Location = New System.Drawing.Point(146, 84)
        Me.AgedStorageBCheck34.Name = "AgedStorageBCheck34"
        Me.AgedStorageBCheck34.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck34.TabIndex = 16
        Me.AgedStorageBCheck34.Text = "AgedStorageBCheck34"
        Me.AgedStorageBCheck34.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck23
        '
        Me.AgedStorageBCheck23.AutoSize = False
        Me.AgedStorageBCheck23.Location = New System.Drawing.Point(286, 84)
        Me.AgedStorageBCheck23.Name = "AgedStorageBCheck23"
        Me.AgedStorageBCheck23.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck23.TabIndex = 17
        Me.AgedStorageBCheck23.Text = "AgedStorageBCheck23"
        Me.AgedStorageBCheck23.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck15
        '
        Me.AgedStorageBCheck15.AutoSize = False
        Me.AgedStorageBCheck15.Location = New System.Drawing.Point(426, 84)
        Me.AgedStorageBCheck15.Name = "AgedStorageBCheck15"
        Me.AgedStorageBCheck15.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck15.TabIndex = 18
        Me.AgedStorageBCheck15.Text = "AgedStorageBCheck15"
        Me.AgedStorageBCheck15.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck31
        '
        Me.AgedStorageBCheck31.AutoSize = True
        Me.AgedStorageBCheck31.Location = New System.Drawing.Point(566, 84)
        Me.AgedStorageBCheck31.Name = "AgedStorageBCheck31"
        Me.AgedStorageBCheck31.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck31.TabIndex = 19
        Me.AgedStorageBCheck31.Text = "AgedStorageBCheck31"
        Me.AgedStorageBCheck31.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck22
        '
        Me.AgedStorageBCheck22.AutoSize = False
        Me.AgedStorageBCheck22.Location = New System.Drawing.Point(6, 106)
        Me.AgedStorageBCheck22.Name = "AgedStorageBCheck22"
        Me.AgedStorageBCheck22.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck22.TabIndex = 20
        Me.AgedStorageBCheck22.Text = "AgedStorageBCheck22"
        Me.AgedStorageBCheck22.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck13
        '
        Me.AgedStorageBCheck13.AutoSize = False
        Me.AgedStorageBCheck13.Location = New System.Drawing.Point(146, 106)
        Me.AgedStorageBCheck13.Name = "AgedStorageBCheck13"
        Me.AgedStorageBCheck13.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck13.TabIndex = 21
        Me.AgedStorageBCheck13.Text = "AgedStorageBCheck13"
        Me.AgedStorageBCheck13.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck33
        '
        Me.AgedStorageBCheck33.AutoSize = False
        Me.AgedStorageBCheck33.Location = New System.Drawing.Point(286, 106)
        Me.AgedStorageBCheck33.Name = "AgedStorageBCheck33"
        Me.AgedStorageBCheck33.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck33.TabIndex = 22
        Me.AgedStorageBCheck33.Text = "AgedStorageBCheck33"
        Me.AgedStorageBCheck33.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck32
        '
        Me.AgedStorageBCheck32.AutoSize = False
        Me.AgedStorageBCheck32.Location = New System.Drawing.Point(426, 106)
        Me.AgedStorageBCheck32.Name = "AgedStorageBCheck32"
        Me.AgedStorageBCheck32.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck32.TabIndex = 23
        Me.AgedStorageBCheck32.Text = "AgedStorageBCheck32"
        Me.AgedStorageBCheck32.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck50
        '
        Me.AgedStorageBCheck50.AutoSize = True
        Me.AgedStorageBCheck50.Location = New System.Drawing.Point(566, 106)
        Me.AgedStorageBCheck50.Name = "AgedStorageBCheck50"
        Me.AgedStorageBCheck50.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck50.TabIndex = 24
        Me.AgedStorageBCheck50.Text = "AgedStorageBCheck50"
        Me.AgedStorageBCheck50.UseVisualStyleBackColor = True
        '
        'AgedStorageBCheck40
        '
        Me.AgedStorageBCheck40.AutoSize = False
        Me.AgedStorageBCheck40.Location = New System.Drawing.Point(6, 128)
        Me.AgedStorageBCheck40.Name = "AgedStorageBCheck40"
        Me.AgedStorageBCheck40.Size = New System.Drawing.Size(134, 16)
        Me.AgedStorageBCheck40.TabIndex = 25
        Me.AgedStorageBCheck40.Text = "AgedStorageBCheck40"
        Me.AgedStorageBCheck40.UseVisualStyleBackColor = True
        '
        'Check老朽Ｂ存３０
        '
        Me.Check老朽Ｂ存３０.AutoSize = True
        Me.Check老朽Ｂ存３０.Location = New System.Drawing.Point(146, 128)
        Me.Check老朽Ｂ存３０.Name = "Check老朽Ｂ存３０"
        Me.Check老朽Ｂ存３０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽Ｂ存３０.TabIndex = 26
        Me.Check老朽Ｂ存３０.Text = "老朽Ｂ存３０"
        Me.Check老朽Ｂ存３０.UseVisualStyleBackColor = True
        '
        'Check老朽Ｂ存２０
        '
        Me.Check老朽Ｂ存２０.AutoSize = True
        Me.Check老朽Ｂ存２０.Location = New System.Drawing.Point(244, 128)
        Me.Check老朽Ｂ存２０.Name = "Check老朽Ｂ存２０"
        Me.Check老朽Ｂ存２０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽Ｂ存２０.TabIndex = 27
        Me.Check老朽Ｂ存２０.Text = "老朽Ｂ存２０"
        Me.Check老朽Ｂ存２０.UseVisualStyleBackColor = True
        '
        'Check老朽Ｂ存１０
        '
        Me.Check老朽Ｂ存１０.AutoSize = True
        Me.Check老朽Ｂ存１０.Location = New System.Drawing.Point(342, 128)
        Me.Check老朽Ｂ存１０.Name = "Check老朽Ｂ存１０"
        Me.Check老朽Ｂ存１０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽Ｂ存１０.TabIndex = 28
        Me.Check老朽Ｂ存１０.Text = "老朽Ｂ存１０"
        Me.Check老朽Ｂ存１０.UseVisualStyleBackColor = True
        '
        'Text老朽Ｂ存事象
        '
        Me.Text老朽Ｂ存事象.Location = New System.Drawing.Point(440, 128)
        Me.Text老朽Ｂ存事象.Name = "Text老朽Ｂ存事象"
        Me.Text老朽Ｂ存事象.Size = New System.Drawing.Size(80, 19)
        Me.Text老朽Ｂ存事象.TabIndex = 29
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(526, 128)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(52, 12)
        Me.Label132.TabIndex = 30
        Me.Label132.Text = "Label132"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(584, 128)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(52, 12)
        Me.Label133.TabIndex = 31
        Me.Label133.Text = "Label133"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(642, 128)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(52, 12)
        Me.Label134.TabIndex = 32
        Me.Label134.Text = "Label134"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(700, 128)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(52, 12)
        Me.Label135.TabIndex = 33
        Me.Label135.Text = "Label135"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(6, 153)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(52, 12)
        Me.Label136.TabIndex = 34
        Me.Label136.Text = "Label136"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(64, 153)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(52, 12)
        Me.Label137.TabIndex = 35
        Me.Label137.Text = "Label137"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(122, 153)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(52, 12)
        Me.Label138.TabIndex = 36
        Me.Label138.Text = "Label138"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(180, 153)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(52, 12)
        Me.Label144.TabIndex = 37
        Me.Label144.Text = "Label144"
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(238, 153)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(52, 12)
        Me.Label145.TabIndex = 38
        Me.Label145.Text = "Label145"
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(296, 153)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(52, 12)
        Me.Label146.TabIndex = 39
        Me.Label146.Text = "Label146"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(354, 153)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(52, 12)
        Me.Label147.TabIndex = 40
        Me.Label147.Text = "Label147"
        '
        'ShapeContainer7
        '
        Me.ShapeContainer7.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer7.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer7.Name = "ShapeContainer7"
        Me.ShapeContainer7.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape78, Me.LineShape81, Me.LineShape82, Me.LineShape83, Me.LineShape84, Me.LineShape85, Me.LineShape86, Me.LineShape87, Me.LineShape88, Me.LineShape89, Me.LineShape90, Me.LineShape91, Me.LineShape92, Me.LineShape79, Me.LineShape76})
        Me.ShapeContainer7.Size = New System.Drawing.Size(758, 154)
        Me.ShapeContainer7.TabIndex = 41
        Me.ShapeContainer7.TabStop = False
        '
        'LineShape78
        '
        Me.LineShape78.Name = "LineShape78"
        Me.LineShape78.X1 = 4
        Me.LineShape78.X2 = 752
        Me.LineShape78.Y1 = 22
        Me.LineShape78.Y2 = 22
        '
        'LineShape81
        '
        Me.LineShape81.Name = "LineShape81"
        Me.LineShape81.X1 = 4
        Me.LineShape81.X2 = 752
        Me.LineShape81.Y1 = 30
        Me.LineShape81.Y2 = 30
        '
        'LineShape82
        '
        Me.LineShape82.Name = "LineShape82"
        Me.LineShape82.X1 = 4
        Me.LineShape82.X2 = 752
        Me.LineShape82.Y1 = 39
        Me.LineShape82.Y2 = 39
        '
        'LineShape83
        '
        Me.LineShape83.Name = "LineShape83"
        Me.LineShape83.X1 = 4
        Me.LineShape83.X2 = 752
        Me.LineShape83.Y1 = 47
        Me.LineShape83.Y2 = 47
        '
        'LineShape84
        '
        Me.LineShape84.Name = "LineShape84"
        Me.LineShape84.X1 = 4
        Me.LineShape84.X2 = 752
        Me.LineShape84.Y1 = 55
        Me.LineShape84.Y2 = 55
        '
        'LineShape85
        '
        Me.LineShape85.Name = "LineShape85"
        Me.LineShape85.X1 = 4
        Me.LineShape85.X2 = 752
        Me.LineShape85.Y1 = 64
        Me.LineShape85.Y2 = 64
        '
        'LineShape86
        '
        Me.LineShape86.Name = "LineShape86"
        Me.LineShape86.X1 = 4
        Me.LineShape86.X2 = 752
        Me.LineShape86.Y1 = 72
        Me.LineShape86.Y2 = 72
        '
        'LineShape87
        '
        Me.LineShape87.Name = "LineShape87"
        Me.LineShape87.X1 = 4
        Me.LineShape87.X2 = 752
        Me.LineShape87.Y1 = 81
        Me.LineShape87.Y2 = 81
        '
        'LineShape88
        '
        Me.LineShape88.Name = "LineShape88"
        Me.LineShape88.X1 = 4
        Me.LineShape88.X2 = 752
        Me.LineShape88.Y1 = 89
        Me.LineShape88.Y2 = 89
        '
        'LineShape89
        '
        Me.LineShape89.Name = "LineShape89"
        Me.LineShape89.X1 = 4
        Me.LineShape89.X2 = 752
        Me.LineShape89.Y1 = 97
        Me.LineShape89.Y2 = 97
        '
        'LineShape90
        '
        Me.LineShape90.Name = "LineShape90"
        Me.LineShape90.X1 = 4
        Me.LineShape90.X2 = 752
        Me.LineShape90.Y1 = 106
        Me.LineShape90.Y2 = 106
        '
        'LineShape91
        '
        Me.LineShape91.Name = "LineShape91"
        Me.LineShape91.X1 = 4
        Me.LineShape91.X2 = 752
        Me.LineShape91.Y1 = 114
        Me.LineShape91.Y2 = 114
        '
        'LineShape92
        '
        Me.LineShape92.Name = "LineShape92"
        Me.LineShape92.X1 = 4
        Me.LineShape92.X2 = 752
        Me.LineShape92.Y1 = 122
        Me.LineShape92.Y2 = 122
        '
        'LineShape79
        '
        Me.LineShape79.Name = "LineShape79"
        Me.LineShape79.X1 = 4
        Me.LineShape79.X2 = 752
        Me.LineShape79.Y1 = 131
        Me.LineShape79.Y2 = 131
        '
        'LineShape76
        '
        Me.LineShape76.Name = "LineShape76"
        Me.LineShape76.X1 = 4
        Me.LineShape76.X2 = 752
        Me.LineShape76.Y1 = 139
        Me.LineShape76.Y2 = 139
        '
        'GroupBox53
        '
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３６)
        Me.GroupBox53.Controls.Add(Me.Label159)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３５)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存５３)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存５２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存６１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存５１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存４３)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３４)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存２２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存７１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存４１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３３)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存１４)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存２１)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存１３)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存７３)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存７２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存４２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存１２)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存７０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存６０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存５０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存４０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存３０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存２０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存１０)
        Me.GroupBox53.Controls.Add(Me.Check老朽内存１１)
        Me.GroupBox53.Controls.Add(Me.Text老朽内存事象)
        Me.GroupBox53.Controls.Add(Me.Label131)
        Me.GroupBox53.Controls.Add(Me.Label139)
        Me.GroupBox53.Controls.Add(Me.Label140)
        Me.GroupBox53.Controls.Add(Me.Label141)
        Me.GroupBox53.Controls.Add(Me.Label142)
        Me.GroupBox53.Controls.Add(Me.Label143)
        Me.GroupBox53.Controls.Add(Me.Label148)
        Me.GroupBox53.Controls.Add(Me.Label149)
        Me.GroupBox53.Controls.Add(Me.Label150)
        Me.GroupBox53.Controls.Add(Me.Label151)
        Me.GroupBox53.Controls.Add(Me.Label152)
        Me.GroupBox53.Controls.Add(Me.Label153)
        Me.GroupBox53.Controls.Add(Me.Label154)
        Me.GroupBox53.Controls.Add(Me.Label155)
        Me.GroupBox53.Controls.Add(Me.Label156)
        Me.GroupBox53.Controls.Add(Me.Label157)
        Me.GroupBox53.Controls.Add(Me.Label158)
        Me.GroupBox53.Controls.Add(Me.ShapeContainer8)
        Me.GroupBox53.Location = New System.Drawing.Point(3, 523)
        Me.GroupBox53.Name = "GroupBox53"
        Me.GroupBox53.Size = New System.Drawing.Size(756, 151)
        Me.GroupBox53.TabIndex = 4
        Me.GroupBox53.Text = "GroupBox53"
        Me.GroupBox53.TabStop = False
        '
        'Check老朽内存３６
        '
        Me.Check老朽内存３６.AutoSize = True
        Me.Check老朽内存３６.Location = New System.Drawing.Point(6, 18)
        Me.Check老朽内存３６.Name = "Check老朽内存３６"
        Me.Check老朽内存３６.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３６.TabIndex = 0
        Me.Check老朽内存３６.Text = "老朽内存３６"
        Me.Check老朽内存３６.UseVisualStyleBackColor = True
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(104, 18)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(52, 12)
        Me.Label159.TabIndex = 1
        Me.Label159.Text = "Label159"
        '
        'Check老朽内存３５
        '
        Me.Check老朽内存３５.AutoSize = True
        Me.Check老朽内存３５.Location = New System.Drawing.Point(162, 18)
        Me.Check老朽内存３５.Name = "Check老朽内存３５"
        Me.Check老朽内存３５.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３５.TabIndex = 2
        Me.Check老朽内存３５.Text = "老朽内存３５"
        Me.Check老朽内存３５.UseVisualStyleBackColor = True
        '
        'Check老朽内存５３
        '
        Me.Check老朽内存５３.AutoSize = True
        Me.Check老朽内存５３.Location = New System.Drawing.Point(260, 18)
        Me.Check老朽内存５３.Name = "Check老朽内存５３"
        Me.Check老朽内存５３.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存５３.TabIndex = 3
        Me.Check老朽内存５３.Text = "老朽内存５３"
        Me.Check老朽内存５３.UseVisualStyleBackColor = True
        '
        'Check老朽内存５２
        '
        Me.Check老朽内存５２.AutoSize = True
        Me.Check老朽内存５２.Location = New System.Drawing.Point(358, 18)
        Me.Check老朽内存５２.Name = "Check老朽内存５２"
        Me.Check老朽内存５２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存５２.TabIndex = 4
        Me.Check老朽内存５２.Text = "老朽内存５２"
        Me.Check老朽内存５２.UseVisualStyleBackColor = True
        '
        'Check老朽内存６１
        '
        Me.Check老朽内存６１.AutoSize = True
        Me.Check老朽内存６１.Location = New System.Drawing.Point(456, 18)
        Me.Check老朽内存６１.Name = "Check老朽内存６１"
        Me.Check老朽内存６１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存６１.TabIndex = 5
        Me.Check老朽内存６１.Text = "老朽内存６１"
        Me.Check老朽内存６１.UseVisualStyleBackColor = True
        '
        'Check老朽内存５１
        '
        Me.Check老朽内存５１.AutoSize = True
        Me.Check老朽内存５１.Location = New System.Drawing.Point(554, 18)
        Me.Check老朽内存５１.Name = "Check老朽内存５１"
        Me.Check老朽内存５１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存５１.TabIndex = 6
        Me.Check老朽内存５１.Text = "老朽内存５１"
        Me.Check老朽内存５１.UseVisualStyleBackColor = True
        '
        'Check老朽内存４３
        '
        Me.Check老朽内存４３.AutoSize = True
        Me.Check老朽内存４３.Location = New System.Drawing.Point(652, 18)
        Me.Check老朽内存４３.Name = "Check老朽内存４３"
        Me.Check老朽内存４３.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存４３.TabIndex = 7
        Me.Check老朽内存４３.Text = "老朽内存４３"
        Me.Check老朽内存４３.UseVisualStyleBackColor = True
        '
        'Check老朽内存３４
        '
        Me.Check老朽内存３４.AutoSize = True
        Me.Check老朽内存３４.Location = New System.Drawing.Point(6, 40)
        Me.Check老朽内存３４.Name = "Check老朽内存３４"
        Me.Check老朽内存３４.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３４.TabIndex = 8
        Me.Check老朽内存３４.Text = "老朽内存３４"
        Me.Check老朽内存３４.UseVisualStyleBackColor = True
        '
        'Check老朽内存２２
        '
        Me.Check老朽内存２２.AutoSize = True
        Me.Check老朽内存２２.Location = New System.Drawing.Point(104, 40)
        Me.Check老朽内存２２.Name = "Check老朽内存２２"
        Me.Check老朽内存２２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存２２.TabIndex = 9
        Me.Check老朽内存２２.Text = "老朽内存２２"
        Me.Check老朽内存２２.UseVisualStyleBackColor = True
        '
        'Check老朽内存７１
        '
        Me.Check老朽内存７１.AutoSize = True
        Me.Check老朽内存７１.Location = New System.Drawing.Point(202, 40)
        Me.Check老朽内存７１.Name = "Check老朽内存７１"
        Me.Check老朽内存７１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存７１.TabIndex = 10
        Me.Check老朽内存７１.Text = "老朽内存７１"
        Me.Check老朽内存７１.UseVisualStyleBackColor = True
        '
        'Check老朽内存４１
        '
        Me.Check老朽内存４１.AutoSize = True
        Me.Check老朽内存４１.Location = New System.Drawing.Point(300, 40)
        Me.Check老朽内存４１.Name = "Check老朽内存４１"
        Me.Check老朽内存４１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存４１.TabIndex = 11
        Me.Check老朽内存４１.Text = "老朽内存４１"
        Me.Check老朽内存４１.UseVisualStyleBackColor = True
        '
        'Check老朽内存３１
        '
        Me.Check老朽内存３１.AutoSize = True
        Me.Check老朽内存３１.Location = New System.Drawing.Point(398, 40)
        Me.Check老朽内存３１.Name = "Check老朽内存３１"
        Me.Check老朽内存３１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３１.TabIndex = 12
        Me.Check老朽内存３１.Text = "老朽内存３１"
        Me.Check老朽内存３１.UseVisualStyleBackColor = True
        '
        'Check老朽内存３３
        '
        Me.Check老朽内存３３.AutoSize = True
        Me.Check老朽内存３３.Location = New System.Drawing.Point(496, 40)
        Me.Check老朽内存３３.Name = "Check老朽内存３３"
        Me.Check老朽内存３３.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３３.TabIndex = 13
        Me.Check老朽内存３３.Text = "老朽内存３３"
        Me.Check老朽内存３３.UseVisualStyleBackColor = True
        '
        'Check老朽内存１４
        '
        Me.Check老朽内存１４.AutoSize = True
        Me.Check老朽内存１４.Location = New System.Drawing.Point(594, 40)
        Me.Check老朽内存１４.Name = "Check老朽内存１４"
        Me.Check老朽内存１４.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存１４.TabIndex = 14
        Me.Check老朽内存１４.Text = "老朽内存１４"
        Me.Check老朽内存１４.UseVisualStyleBackColor = True
        '
        'Check老朽内存２１
        '
        Me.Check老朽内存２１.AutoSize = True
        Me.Check老朽内存２１.Location = New System.Drawing.Point(6, 62)
        Me.Check老朽内存２１.Name = "Check老朽内存２１"
        Me.Check老朽内存２１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存２１.TabIndex = 15
        Me.Check老朽内存２１.Text = "老朽内存２１"
        Me.Check老朽内存２１.UseVisualStyleBackColor = True
        '
        'Check老朽内存１３
        '
        Me.Check老朽内存１３.AutoSize = True
        Me.Check老朽内存１３.Location = New System.Drawing.Point(104, 62)
        Me.Check老朽内存１３.Name = "Check老朽内存１３"
        Me.Check老朽内存１３.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存１３.TabIndex = 16
        Me.Check老朽内存１３.Text = "老朽内存１３"
        Me.Check老朽内存１３.UseVisualStyleBackColor = True
        '
        'Check老朽内存７３
        '
        Me.Check老朽内存７３.AutoSize = True
        Me.Check老朽内存７３.Location = New System.Drawing.Point(202, 62)
        Me.Check老朽内存７３.Name = "Check老朽内存７３"
        Me.Check老朽内存７３.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存７３.TabIndex = 17
        Me.Check老朽内存７３.Text = "老朽内存７３"
        Me.Check老朽内存７３.UseVisualStyleBackColor = True
        '
        'Check老朽内存７２
        '
        Me.Check老朽内存７２.AutoSize = True
        Me.Check老朽内存７２.Location = New System.Drawing.Point(300, 62)
        Me.Check老朽内存７２.Name = "Check老朽内存７２"
        Me.Check老朽内存７２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存７２.TabIndex = 18
        Me.Check老朽内存７２.Text = "老朽内存７２"
        Me.Check老朽内存７２.UseVisualStyleBackColor = True
        '
        'Check老朽内存３２
        '
        Me.Check老朽内存３２.AutoSize = True
        Me.Check老朽内存３２.Location = New System.Drawing.Point(398, 62)
        Me.Check老朽内存３２.Name = "Check老朽内存３２"
        Me.Check老朽内存３２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３２.TabIndex = 19
        Me.Check老朽内存３２.Text = "老朽内存３２"
        Me.Check老朽内存３２.UseVisualStyleBackColor = True
        '
        'Check老朽内存４２
        '
        Me.Check老朽内存４２.AutoSize = True
        Me.Check老朽内存４２.Location = New System.Drawing.Point(496, 62)
        Me.Check老朽内存４２.Name = "Check老朽内存４２"
        Me.Check老朽内存４２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存４２.TabIndex = 20
        Me.Check老朽内存４２.Text = "老朽内存４２"
        Me.Check老朽内存４２.UseVisualStyleBackColor = True
        '
        'Check老朽内存１２
        '
        Me.Check老朽内存１２.AutoSize = True
        Me.Check老朽内存１２.Location = New System.Drawing.Point(594, 62)
        Me.Check老朽内存１２.Name = "Check老朽内存１２"
        Me.Check老朽内存１２.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存１２.TabIndex = 21
        Me.Check老朽内存１２.Text = "老朽内存１２"
        Me.Check老朽内存１２.UseVisualStyleBackColor = True
        '
        'Check老朽内存７０
        '
        Me.Check老朽内存７０.AutoSize = True
        Me.Check老朽内存７０.Location = New System.Drawing.Point(6, 84)
        Me.Check老朽内存７０.Name = "Check老朽内存７０"
        Me.Check老朽内存７０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存７０.TabIndex = 22
        Me.Check老朽内存７０.Text = "老朽内存７０"
        Me.Check老朽内存７０.UseVisualStyleBackColor = True
        '
        'Check老朽内存６０
        '
        Me.Check老朽内存６０.AutoSize = True
        Me.Check老朽内存６０.Location = New System.Drawing.Point(104, 84)
        Me.Check老朽内存６０.Name = "Check老朽内存６０"
        Me.Check老朽内存６０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存６０.TabIndex = 23
        Me.Check老朽内存６０.Text = "老朽内存６０"
        Me.Check老朽内存６０.UseVisualStyleBackColor = True
        '
        'Check老朽内存５０
        '
        Me.Check老朽内存５０.AutoSize = True
        Me.Check老朽内存５０.Location = New System.Drawing.Point(202, 84)
        Me.Check老朽内存５０.Name = "Check老朽内存５０"
        Me.Check老朽内存５０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存５０.TabIndex = 24
        Me.Check老朽内存５０.Text = "老朽内存５０"
        Me.Check老朽内存５０.UseVisualStyleBackColor = True
        '
        'Check老朽内存４０
        '
        Me.Check老朽内存４０.AutoSize = True
        Me.Check老朽内存４０.Location = New System.Drawing.Point(300, 84)
        Me.Check老朽内存４０.Name = "Check老朽内存４０"
        Me.Check老朽内存４０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存４０.TabIndex = 25
        Me.Check老朽内存４０.Text = "老朽内存４０"
        Me.Check老朽内存４０.UseVisualStyleBackColor = True
        '
        'Check老朽内存３０
        '
        Me.Check老朽内存３０.AutoSize = True
        Me.Check老朽内存３０.Location = New System.Drawing.Point(398, 84)
        Me.Check老朽内存３０.Name = "Check老朽内存３０"
        Me.Check老朽内存３０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存３０.TabIndex = 26
        Me.Check老朽内存３０.Text = "老朽内存３０"
        Me.Check老朽内存３０.UseVisualStyleBackColor = True
        '
        'Check老朽内存２０
        '
        Me.Check老朽内存２０.AutoSize = True
        Me.Check老朽内存２０.Location = New System.Drawing.Point(496, 84)
        Me.Check老朽内存２０.Name = "Check老朽内存２０"
        Me.Check老朽内存２０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存２０.TabIndex = 27
        Me.Check老朽内存２０.Text = "老朽内存２０"
        Me.Check老朽内存２０.UseVisualStyleBackColor = True
        '
        'Check老朽内存１０
        '
        Me.Check老朽内存１０.AutoSize = True
        Me.Check老朽内存１０.Location = New System.Drawing.Point(594, 84)
        Me.Check老朽内存１０.Name = "Check老朽内存１０"
        Me.Check老朽内存１０.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存１０.TabIndex = 28
        Me.Check老朽内存１０.Text = "老朽内存１０"
        Me.Check老朽内存１０.UseVisualStyleBackColor = True
        '
        'Check老朽内存１１
        '
        Me.Check老朽内存１１.AutoSize = True
        Me.Check老朽内存１１.Location = New System.Drawing.Point(6, 106)
        Me.Check老朽内存１１.Name = "Check老朽内存１１"
        Me.Check老朽内存１１.Size = New System.Drawing.Size(92, 16)
        Me.Check老朽内存１１.TabIndex = 29
        Me.Check老朽内存１１.Text = "老朽内存１１"
        Me.Check老朽内存１１.UseVisualStyleBackColor = True
        '
        'Text老朽内存事象
        '
        Me.Text老朽内存事象.Location = New System.Drawing.Point(104, 106)
        Me.Text老朽内存事象.Name = "Text老朽内存事象"
        Me.Text老朽内存事象.Size = New System.Drawing.Size(80, 19)
        Me.Text老朽内存事象.TabIndex = 30
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(190, 106)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(52, 12)
        Me.Label131.TabIndex = 31
        Me.Label131.Text = "Label131"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(248, 106)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(52, 12)
        Me.Label139.TabIndex = 32
        Me.Label139.Text = "Label139"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(306, 106)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(52, 12)
        Me.Label140.TabIndex = 33
        Me.Label140.Text = "Label140"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(364, 106)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(52, 12)
        Me.Label141.TabIndex = 34
        Me.Label141.Text = "Label141"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(422, 106)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(52, 12)
        Me.Label142.TabIndex = 35
        Me.Label142.Text = "Label142"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(480, 106)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(52, 12)
        Me.Label143.TabIndex = 36
        Me.Label143.Text = "Label143"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(538, 106)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(52, 12)
        Me.Label148.TabIndex = 37
        Me.Label148.Text = "Label148"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(596, 106)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(52, 12)
        Me.Label149.TabIndex = 38
        Me.Label149.Text = "Label149"
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(654, 106)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(52, 12)
        Me.Label150.TabIndex = 39
        Me.Label150.Text = "Label150"
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(6, 131)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(52, 12)
        Me.Label151.TabIndex = 40
        Me.Label151.Text = "Label151"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(64, 131)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(52, 12)
        Me.Label152.TabIndex = 41
        Me.Label152.Text = "Label152"
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(122, 131)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(52, 12)
        Me.Label153.TabIndex = 42
        Me.Label153.Text = "Label153"
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(180, 131)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(52, 12)
        Me.Label154.TabIndex = 43
        Me.Label154.Text = "Label154"
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(238, 131)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(52, 12)
        Me.Label155.TabIndex = 44
        Me.Label155.Text = "Label155"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(296, 131)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(52, 12)
        Me.Label156.TabIndex = 45
        Me.Label156.Text = "Label156"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(354, 131)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(52, 12)
        Me.Label157.TabIndex = 46
        Me.Label157.Text = "Label157"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(412, 131)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(52, 12)
        Me.Label158.TabIndex = 47
        Me.Label158.Text = "Label158"
        '
        'ShapeContainer8
        '
        Me.ShapeContainer8.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer8.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer8.Name = "ShapeContainer8"
        Me.ShapeContainer8.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape106, Me.LineShape77, Me.LineShape80, Me.LineShape93, Me.LineShape94, Me.LineShape95, Me.LineShape96, Me.LineShape97, Me.LineShape98, Me.LineShape99, Me.LineShape100, Me.LineShape101, Me.LineShape102, Me.LineShape103, Me.LineShape104, Me.LineShape105, Me.LineShape109, Me.LineShape108, Me.LineShape107, Me.LineShape110, Me.LineShape111})
        Me.ShapeContainer8.Size = New System.Drawing.Size(750, 132)
        Me.ShapeContainer8.TabIndex = 48
        Me.ShapeContainer8.TabStop = False
        '
        'LineShape106
        '
        Me.LineShape106.Name = "LineShape106"
        Me.LineShape106.X1 = 4
        Me.LineShape106.X2 = 744
        Me.LineShape106.Y1 = 19
        Me.LineShape106.Y2 = 19
        '
        'LineShape77
        '
        Me.LineShape77.Name = "LineShape77"
        Me.LineShape77.X1 = 4
        Me.LineShape77.X2 = 744
        Me.LineShape77.Y1 = 24
        Me.LineShape77.Y2 = 24
        '
        'LineShape80
        '
        Me.LineShape80.Name = "LineShape80"
        Me.LineShape80.X1 = 4
        Me.LineShape80.X2 = 744
        Me.LineShape80.Y1 = 29
        Me.LineShape80.Y2 = 29
        '
        'LineShape93
        '
        Me.LineShape93.Name = "LineShape93"
        Me.LineShape93.X1 = 4
        Me.LineShape93.X2 = 744
        Me.LineShape93.Y1 = 34
        Me.LineShape93.Y2 = 34
        '
        'LineShape94
        '
        Me.LineShape94.Name = "LineShape94"
        Me.LineShape94.X1 = 4
        Me.LineShape94.X2 = 744
        Me.LineShape94.Y1 = 39
        Me.LineShape94.Y2 = 39
        '
        'LineShape95
        '
        Me.LineShape95.Name = "LineShape95"
        Me.LineShape95.X1 = 4
        Me.LineShape95.X2 = 744
        Me.LineShape95.Y1 = 44
        Me.LineShape95.Y2 = 44
        '
        'LineShape96
        '
        Me.LineShape96.Name = "LineShape96"
        Me.LineShape96.X1 = 4
        Me.LineShape96.X2 = 744
        Me.LineShape96.Y1 = 49
        Me.LineShape96.Y2 = 49
        '
        'LineShape97
        '
        Me.LineShape97.Name = "LineShape97"
        Me.LineShape97.X1 = 4
        Me.LineShape97.X2 = 744
        Me.LineShape97.Y1 = 54
        Me.LineShape97.Y2 = 54
        '
        'LineShape98
        '
        Me.LineShape98.Name = "LineShape98"
        Me.LineShape98.X1 = 4
        Me.LineShape98.X2 = 744
        Me.LineShape98.Y1 = 59
        Me.LineShape98.Y2 = 59
        '
        'LineShape99
        '
        Me.LineShape99.Name = "LineShape99"
        Me.LineShape99.X1 = 4
        Me.LineShape99.X2 = 744
        Me.LineShape99.Y1 = 64
        Me.LineShape99.Y2 = 64
        '
        'LineShape100
        '
        Me.LineShape100.Name = "LineShape100"
        Me.LineShape100.X1 = 4
        Me.LineShape100.X2 = 744
        Me.LineShape100.Y1 = 70
        Me.LineShape100.Y2 = 70
        '
        'LineShape101
        '
        Me.LineShape101.Name = "LineShape101"
        Me.LineShape101.X1 = 4
        Me.LineShape101.X2 = 744
        Me.LineShape101.Y1 = 75
        Me.LineShape101.Y2 = 75
        '
        'LineShape102
        '
        Me.LineShape102.Name = "LineShape102"
        Me.LineShape102.X1 = 4
        Me.LineShape102.X2 = 744
        Me.LineShape102.Y1 = 80
        Me.LineShape102.Y2 = 80
        '
        'LineShape103
        '
        Me.LineShape103.Name = "LineShape103"
        Me.LineShape103.X1 = 4
        Me.LineShape103.X2 = 744
        Me.LineShape103.Y1 = 85
        Me.LineShape103.Y2 = 85
        '
        'LineShape104
        '
        Me.LineShape104.Name = "LineShape104"
        Me.LineShape104.X1 = 4
        Me.LineShape104.X2 = 744
        Me.LineShape104.Y1 = 90
        Me.LineShape104.Y2 = 90
        '
        'LineShape105
        '
        Me.LineShape105.Name = "LineShape105"
        Me.LineShape105.X1 = 4
        Me.LineShape105.X2 = 744
        Me.LineShape105.Y1 = 95
        Me.LineShape105.Y2 = 95
        '
        'LineShape109
        '
        Me.LineShape109.Name = "LineShape109"
        Me.LineShape109.X1 = 4
        Me.LineShape109.X2 = 744
        Me.LineShape109.Y1 = 100
        Me.LineShape109.Y2 = 100
        '
        'LineShape108
        '
        Me.LineShape108.Name = "LineShape108"
        Me.LineShape108.X1 = 4
        Me.LineShape108.X2 = 744
        Me.LineShape108.Y1 = 105
        Me.LineShape108.Y2 = 105
        '
        'LineShape107
        '
        Me.LineShape107.Name = "LineShape107"
        Me.LineShape107.X1 = 4
        Me.LineShape107.X2 = 744
        Me.LineShape107.Y1 = 110
        Me.LineShape107.Y2 = 110
        '
        'LineShape110
        '
        Me.LineShape110.Name = "LineShape110"
        Me.LineShape110.X1 = 4
        Me.LineShape110.X2 = 744
        Me.LineShape110.Y1 = 115
        Me.LineShape110.Y2 = 115
        '
        'LineShape111
        '
        Me.LineShape111.Name = "LineShape111"
        Me.LineShape111.X1 = 4
        Me.LineShape111.X2 = 744
        Me.LineShape111.Y1 = 120
        Me.LineShape111.Y2 = 120
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Panel6)
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(802, 534)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.GroupBox54)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(780, 139)
        Me.Panel6.TabIndex = 0
        '
        'GroupBox54
        '
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者２)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者３)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者４)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者５)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者６)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者７)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者８)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者９)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１０)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１１)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１２)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１３)
        Me.GroupBox54.Controls.Add(Me.Text診断技術者１４)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付１)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付２)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付３)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付４)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付５)
        Me.GroupBox54.Controls.Add(Me.Text市町村受付６)
        Me.GroupBox54.Controls.Add(Me.Radio建築士１)
        Me.GroupBox54.Controls.Add(Me.Radio建築士２)
        Me.GroupBox54.Controls.Add(Me.Radio建築士３)
        Me.GroupBox54.Controls.Add(Me.Button診断技術者読込)
        Me.GroupBox54.Controls.Add(Me.Button診断技術者登録)
        Me.GroupBox54.Controls.Add(Me.Combo診断技術者登録)
        Me.GroupBox54.Controls.Add(Me.Combo診断事務所登録)
        Me.GroupBox54.Controls.Add(Me.Combo事務所登録)
        Me.GroupBox54.Controls.Add(Me.Combo受付年月日)
        Me.GroupBox54.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox54.Name = "GroupBox54"
        Me.GroupBox54.Size = New System.Drawing.Size(700, 128)
        Me.GroupBox54.TabIndex = 0
        Me.GroupBox54.Text = "GroupBox54"
        Me.GroupBox54.TabStop = False
        '
        'Text診断技術者１
        '
        Me.Text診断技術者１.Location = New System.Drawing.Point(6, 18)
        Me.Text診断技術者１.Name = "Text診断技術者１"
        Me.Text診断技術者１.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１.TabIndex = 0
        '
        'Text診断技術者２
        '
        Me.Text診断技術者２.Location = New System.Drawing.Point(92, 18)
        Me.Text診断技術者２.Name = "Text診断技術者２"
        Me.Text診断技術者２.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者２.TabIndex = 1
        '
        'Text診断技術者３
        '
        Me.Text診断技術者３.Location = New System.Drawing.Point(178, 18)
        Me.Text診断技術者３.Name = "Text診断技術者３"
        Me.Text診断技術者３.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者３.TabIndex = 2
        '
        'Text診断技術者４
        '
        Me.Text診断技術者４.Location = New System.Drawing.Point(264, 18)
        Me.Text診断技術者４.Name = "Text診断技術者４"
        Me.Text診断技術者４.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者４.TabIndex = 3
        '
        'Text診断技術者５
        '
        Me.Text診断技術者５.Location = New System.Drawing.Point(350, 18)
        Me.Text診断技術者５.Name = "Text診断技術者５"
        Me.Text診断技術者５.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者５.TabIndex = 4
        '
        'Text診断技術者６
        '
        Me.Text診断技術者６.Location = New System.Drawing.Point(436, 18)
        Me.Text診断技術者６.Name = "Text診断技術者６"
        Me.Text診断技術者６.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者６.TabIndex = 5
        '
        'Text診断技術者７
        '
        Me.Text診断技術者７.Location = New System.Drawing.Point(522, 18)
        Me.Text診断技術者７.Name = "Text診断技術者７"
        Me.Text診断技術者７.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者７.TabIndex = 6
        '
        'Text診断技術者８
        '
        Me.Text診断技術者８.Location = New System.Drawing.Point(608, 18)
        Me.Text診断技術者８.Name = "Text診断技術者８"
        Me.Text診断技術者８.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者８.TabIndex = 7
        '
        'Text診断技術者９
        '
        Me.Text診断技術者９.Location = New System.Drawing.Point(6, 43)
        Me.Text診断技術者９.Name = "Text診断技術者９"
        Me.Text診断技術者９.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者９.TabIndex = 8
        '
        'Text診断技術者１０
        '
        Me.Text診断技術者１０.Location = New System.Drawing.Point(92, 43)
        Me.Text診断技術者１０.Name = "Text診断技術者１０"
        Me.Text診断技術者１０.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１０.TabIndex = 9
        '
        'Text診断技術者１１
        '
        Me.Text診断技術者１１.Location = New System.Drawing.Point(178, 43)
        Me.Text診断技術者１１.Name = "Text診断技術者１１"
        Me.Text診断技術者１１.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１１.TabIndex = 10
        '
        'Text診断技術者１２
        '
        Me.Text診断技術者１２.Location = New System.Drawing.Point(264, 43)
        Me.Text診断技術者１２.Name = "Text診断技術者１２"
        Me.Text診断技術者１２.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１２.TabIndex = 11
        '
        'Text診断技術者１３
        '
        Me.Text診断技術者１３.Location = New System.Drawing.Point(350, 43)
        Me.Text診断技術者１３.Name = "Text診断技術者１３"
        Me.Text診断技術者１３.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１３.TabIndex = 12
        '
        'Text診断技術者１４
        '
        Me.Text診断技術者１４.Location = New System.Drawing.Point(436, 43)
        Me.Text診断技術者１４.Name = "Text診断技術者１４"
        Me.Text診断技術者１４.Size = New System.Drawing.Size(80, 19)
        Me.Text診断技術者１４.TabIndex = 13
        '
        'Text市町村受付１
        '
        Me.Text市町村受付１.Location = New System.Drawing.Point(522, 43)
        Me.Text市町村受付１.Name = "Text市町村受付１"
        Me.Text市町村受付１.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付１.TabIndex = 14
        '
        'Text市町村受付２
        '
        Me.Text市町村受付２.Location = New System.Drawing.Point(608, 43)
        Me.Text市町村受付２.Name = "Text市町村受付２"
        Me.Text市町村受付２.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付２.TabIndex = 15
        '
        'Text市町村受付３
        '
        Me.Text市町村受付３.Location = New System.Drawing.Point(6, 68)
        Me.Text市町村受付３.Name = "Text市町村受付３"
        Me.Text市町村受付３.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付３.TabIndex = 16
        '
        'Text市町村受付４
        '
        Me.Text市町村受付４.Location = New System.Drawing.Point(92, 68)
        Me.Text市町村受付４.Name = "Text市町村受付４"
        Me.Text市町村受付４.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付４.TabIndex = 17
        '
        'Text市町村受付５
        '
        Me.Text市町村受付５.Location = New System.Drawing.Point(178, 68)
        Me.Text市町村受付５.Name = "Text市町村受付５"
        Me.Text市町村受付５.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付５.TabIndex = 18
        '
        'Text市町村受付６
        '
        Me.Text市町村受付６.Location = New System.Drawing.Point(264, 68)
        Me.Text市町村受付６.Name = "Text市町村受付６"
        Me.Text市町村受付６.Size = New System.Drawing.Size(80, 19)
        Me.Text市町村受付６.TabIndex = 19
        '
        'Radio建築士１
        '
        Me.Radio建築士１.AutoSize = True
        Me.Radio建築士１.Location = New System.Drawing.Point(350, 68)
        Me.Radio建築士１.Name = "Radio建築士１"
        Me.Radio建築士１.Size = New System.Drawing.Size(68, 16)
        Me.Radio建築士１.TabIndex = 20
        Me.Radio建築士１.Text = "建築士１"
        Me.Radio建築士１.UseVisualStyleBackColor = True
        '
        'Radio建築士２
        '
        Me.Radio建築士２.AutoSize = True
        Me.Radio建築士２.Location = New System.Drawing.Point(424, 68)
        Me.Radio建築士２.Name = "Radio建築士２"
        Me.Radio建築士２.Size = New System.Drawing.Size(68, 16)
        Me.Radio建築士２.TabIndex = 21
        Me.Radio建築士２.Text = "建築士２"
        Me.Radio建築士２.UseVisualStyleBackColor = True
        '
        'Radio建築士３
        '
        Me.Radio建築士３.AutoSize = True
        Me.Radio建築士３.Location = New System.Drawing.Point(498, 68)
        Me.Radio建築士３.Name = "Radio建築士３"
        Me.Radio建築士３.Size = New System.Drawing.Size(68, 16)
        Me.Radio建築士３.TabIndex = 22
        Me.Radio建築士３.Text = "建築士３"
        Me.Radio建築士３.UseVisualStyleBackColor = True
        '
        'Button診断技術者読込
        '
        Me.Button診断技術者読込.Location = New System.Drawing.Point(572, 68)
        Me.Button診断技術者読込.Name = "Button診断技術者読込"
        Me.Button診断技術者読込.Size = New System.Drawing.Size(96, 23)
        Me.Button診断技術者読込.TabIndex = 23
        Me.Button診断技術者読込.Text = "診断技術者読込"
        Me.Button診断技術者読込.UseVisualStyleBackColor = True
        '
        'Button診断技術者登録
        '
        Me.Button診断技術者登録.Location = New System.Drawing.Point(6, 97)
        Me.Button診断技術者登録.Name = "Button診断技術者登録"
        Me.Button診断技術者登録.Size = New System.Drawing.Size(96, 23)
        Me.Button診断技術者登録.TabIndex = 24
        Me.Button診断技術者登録.Text = "診断技術者登録"
        Me.Button診断技術者登録.UseVisualStyleBackColor = True
        '
        'Combo診断技術者登録
        '
        Me.Combo診断技術者登録.Location = New System.Drawing.Point(108, 97)
        Me.Combo診断技術者登録.Name = "Combo診断技術者登録"
        Me.Combo診断技術者登録.Size = New System.Drawing.Size(100, 20)
        Me.Combo診断技術者登録.TabIndex = 25
        '
        'Combo診断事務所登録
        '
        Me.Combo診断事務所登録.Location = New System.Drawing.Point(214, 97)
        Me.Combo診断事務所登録.Name = "Combo診断事務所登録"
        Me.Combo診断事務所登録.Size = New System.Drawing.Size(100, 20)
        Me.Combo診断事務所登録.TabIndex = 26
        '
        'Combo事務所登録
        '
        Me.Combo事務所登録.Location = New System.Drawing.Point(320, 97)
        Me.Combo事務所登録.Name = "Combo事務所登録"
        Me.Combo事務所登録.Size = New System.Drawing.Size(100, 20)
        Me.Combo事務所登録.TabIndex = 27
        '
        'Combo受付年月日
        '
        Me.Combo受付年月日.Location = New System.Drawing.Point(426, 97)
        Me.Combo受付年月日.Name = "Combo受付年月日"
        Me.Combo受付年月日.Size = New System.Drawing.Size(100, 20)
        Me.Combo受付年月日.TabIndex = 28
        '
        'Panel制震金具表
        '
        Me.Panel制震金具表.Controls.Add(Me.LabelSeismicWallYLocation)
        Me.Panel制震金具表.Controls.Add(Me.LabelSeismicWallXLocation)
        Me.Panel制震金具表.Controls.Add(Me.Label制震１倍率)
        Me.Panel制震金具表.Controls.Add(Me.Label制震２倍率)
        Me.Panel制震金具表.Controls.Add(Me.Label制震Ｘ１箇所)
        Me.Panel制震金具表.Controls.Add(Me.Label制震Ｙ１箇所)
        Me.Panel制震金具表.Controls.Add(Me.Label制震Ｘ２箇所)
        Me.Panel制震金具表.Controls.Add(Me.Label制震Ｙ２箇所)
        Me.Panel制震金具表.Controls.Add(Me.Label制震壁倍率)
        Me.Panel制震金具表.Controls.Add(Me.Label184)
        Me.Panel制震金具表.Location = New System.Drawing.Point(2, 3)
        Me.Panel制震金具表.Name = "Panel制震金具表"
        Me.Panel制震金具表.Size = New System.Drawing.Size(378, 90)
        Me.Panel制震金具表.TabIndex = 1
        Me.Panel制震金具表.Visible = False
        '
        'LabelSeismicWallYLocation
        '
        Me.LabelSeismicWallYLocation.AutoSize = True
        Me.LabelSeismicWallYLocation.Location = New System.Drawing.Point(3, 3)
        Me.LabelSeismicWallYLocation.Name = "LabelSeismicWallYLocation"
        Me.LabelSeismicWallYLocation.Size = New System.Drawing.Size(124, 12)
        Me.LabelSeismicWallYLocation.TabIndex = 0
        Me.LabelSeismicWallYLocation.Text = "SeismicWallYLocation"
        '
        'LabelSeismicWallXLocation
        '
        Me.LabelSeismicWallXLocation.AutoSize = True
        Me.LabelSeismicWallXLocation.Location = New System.Drawing.Point(133, 3)
        Me.LabelSeismicWallXLocation.Name = "LabelSeismicWallXLocation"
        Me.LabelSeismicWallXLocation.Size = New System.Drawing.Size(124, 12)
        Me.LabelSeismicWallXLocation.TabIndex = 1
        Me.LabelSeismicWallXLocation.Text = "SeismicWallXLocation"
        '
        'Label制震１倍率
        '
        Me.Label制震１倍率.AutoSize = True
        Me.Label制震１倍率.Location = New System.Drawing.Point(263, 3)
        Me.Label制震１倍率.Name = "Label制震１倍率"
        Me.Label制震１倍率.Size = New System.Drawing.Size(64, 12)
        Me.Label制震１倍率.TabIndex = 2
        Me.Label制震１倍率.Text = "制震１倍率"
        '
        'Label制震２倍率
        '
        Me.Label制震２倍率.AutoSize = True
        Me.Label制震２倍率.Location = New System.Drawing.Point(3, 21)
        Me.Label制震２倍率.Name = "Label制震２倍率"
        Me.Label制震２倍率.Size = New System.Drawing.Size(64, 12)
        Me.Label制震２倍率.TabIndex = 3
        Me.Label制震２倍率.Text = "制震２倍率"
        '
        'Label制震Ｘ１箇所
        '
        Me.Label制震Ｘ１箇所.AutoSize = True
        Me.Label制震Ｘ１箇所.Location = New System.Drawing.Point(73, 21)
        Me.Label制震Ｘ１箇所.Name = "Label制震Ｘ１箇所"
        Me.Label制震Ｘ１箇所.Size = New System.Drawing.Size(76, 12)
        Me.Label制震Ｘ１箇所.TabIndex = 4
        Me.Label制震Ｘ１箇所.Text = "制震Ｘ１箇所"
        '
        'Label制震Ｙ１箇所
        '
        Me.Label制震Ｙ１箇所.AutoSize = True
        Me.Label制震Ｙ１箇所.Location = New System.Drawing.Point(155, 21)
        Me.Label制震Ｙ１箇所.Name = "Label制震Ｙ１箇所"
        Me.Label制震Ｙ１箇所.Size = New System.Drawing.Size(76, 12)
        Me.Label制震Ｙ１箇所.TabIndex = 5
        Me.Label制震Ｙ１箇所.Text = "制震Ｙ１箇所"
        '
        'Label制震Ｘ２箇所
        '
        Me.Label制震Ｘ２箇所.AutoSize = True
        Me.Label制震Ｘ２箇所.Location = New System.Drawing.Point(237, 21)
        Me.Label制震Ｘ２箇所.Name = "Label制震Ｘ２箇所"
        Me.Label制震Ｘ２箇所.Size = New System.Drawing.Size(76, 12)
        Me.Label制震Ｘ２箇所.TabIndex = 6
        Me.Label制震Ｘ２箇所.Text = "制震Ｘ２箇所"
        '
        'Label制震Ｙ２箇所
        '
        Me.Label制震Ｙ２箇所.AutoSize = True
        Me.Label制震Ｙ２箇所.Location = New System.Drawing.Point(3, 39)
        Me.Label制震Ｙ２箇所.Name = "Label制震Ｙ２箇所"
        Me.Label制震Ｙ２箇所.Size = New System.Drawing.Size(76, 12)
        Me.Label制震Ｙ２箇所.TabIndex = 7
        Me.Label制震Ｙ２箇所.Text = "制震Ｙ２箇所"
        '
        'Label制震壁倍率
        '
        Me.Label制震壁倍率.AutoSize = True
        Me.Label制震壁倍率.Location = New System.Drawing.Point(85, 39)
        Me.Label制震壁倍率.Name = "Label制震壁倍率"
        Me.Label制震壁倍率.Size = New System.Drawing.Size(64, 12)
        Me.Label制震壁倍率.TabIndex = 8
        Me.Label制震壁倍率.Text = "制震壁倍率"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(155, 39)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(52, 12)
        Me.Label184.TabIndex = 9
        Me.Label184.Text = "Label184"
        '
        'Panel設定ボタン
        '
        Me.Panel設定ボタン.Controls.Add(Me.Button終了)
        Me.Panel設定ボタン.Controls.Add(Me.Button上書保存)
        Me.Panel設定ボタン.Location = New System.Drawing.Point(250, 500)
        Me.Panel設定ボタン.Name = "Panel設定ボタン"
        Me.Panel設定ボタン.Size = New System.Drawing.Size(330, 30)
        Me.Panel設定ボタン.TabIndex = 2
        Me.Panel設定ボタン.Visible = False
        '
        'Button終了
        '
        Me.Button終了.Location = New System.Drawing.Point(3, 3)
        Me.Button終了.Name = "Button終了"
        Me.Button終了.Size = New System.Drawing.Size(75, 23)
        Me.Button終了.TabIndex = 0
        Me.Button終了.Text = "終了"
        Me.Button終了.UseVisualStyleBackColor = True
        '
        'Button上書保存
        '
        Me.Button上書保存.Location = New System.Drawing.Point(84, 3)
        Me.Button上書保存.Name = "Button上書保存"
        Me.Button上書保存.Size = New System.Drawing.Size(75, 23)
        Me.Button上書保存.TabIndex = 1
        Me.Button上書保存.Text = "上書保存"
        Me.Button上書保存.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label196)
        Me.Panel7.Controls.Add(Me.Label195)
        Me.Panel7.Controls.Add(Me.ComboBox1)
        Me.Panel7.Controls.Add(Me.Label194)
        Me.Panel7.Controls.Add(Me.Label193)
        Me.Panel7.Controls.Add(Me.Label192)
        Me.Panel7.Controls.Add(Me.Label191)
        Me.Panel7.Controls.Add(Me.Label190)
        Me.Panel7.Controls.Add(Me.Label189)
        Me.Panel7.Controls.Add(Me.Label188)
        Me.Panel7.Controls.Add(Me.Label187)
        Me.Panel7.Controls.Add(Me.Label186)
        Me.Panel7.Controls.Add(Me.Label185)
        Me.Panel7.Controls.Add(Me.Label45)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.Button短辺割増２)
        Me.Panel7.Controls.Add(Me.Label197)
        Me.Panel7.Location = New System.Drawing.Point(200, 100)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(420, 260)
        Me.Panel7.TabIndex = 3
        Me.Panel7.Visible = False
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(3, 3)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(52, 12)
        Me.Label196.TabIndex = 0
        Me.Label196.Text = "Label196"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Location = New System.Drawing.Point(61, 3)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(52, 12)
        Me.Label195.TabIndex = 1
        Me.Label195.Text = "Label195"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(119, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(100, 20)
        Me.ComboBox1.TabIndex = 2
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(225, 3)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(52, 12)
        Me.Label194.TabIndex = 3
        Me.Label194.Text = "Label194"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(283, 3)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(52, 12)
        Me.Label193.TabIndex = 4
        Me.Label193.Text = "Label193"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(341, 3)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(52, 12)
        Me.Label192.TabIndex = 5
        Me.Label192.Text = "Label192"
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(3, 29)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(52, 12)
        Me.Label191.TabIndex = 6
        Me.Label191.Text = "Label191"
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(61, 29)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(52, 12)
        Me.Label190.TabIndex = 7
        Me.Label190.Text = "Label190"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(119, 29)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(52, 12)
        Me.Label189.TabIndex = 8
        Me.Label189.Text = "Label189"
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(177, 29)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(52, 12)
        Me.Label188.TabIndex = 9
        Me.Label188.Text = "Label188"
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.Location = New System.Drawing.Point(235, 29)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(52, 12)
        Me.Label187.TabIndex = 10
        Me.Label187.Text = "Label187"
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(293, 29)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(52, 12)
        Me.Label186.TabIndex = 11
        Me.Label186.Text = "Label186"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(351, 29)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(52, 12)
        Me.Label185.TabIndex = 12
        Me.Label185.Text = "Label185"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(3, 47)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(46, 12)
        Me.Label45.TabIndex = 13
        Me.Label45.Text = "Label45"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(55, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 12)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Label14"
        '
        'Button短辺割増２
        '
        Me.Button短辺割増２.Location = New System.Drawing.Point(107, 47)
        Me.Button短辺割増２.Name = "Button短辺割増２"
        Me.Button短辺割増２.Size = New System.Drawing.Size(75, 23)
        Me.Button短辺割増２.TabIndex = 15
        Me.Button短辺割増２.Tag = "2"
        Me.Button短辺割増２.Text = "短辺割増２"
        Me.Button短辺割増２.UseVisualStyleBackColor = True
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(188, 47)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(52, 12)
        Me.Label197.TabIndex = 16
        Me.Label197.Text = "Label197"
        '
        'GroupFreeTextY
        '
        Me.GroupFreeTextY.Controls.Add(Me.DataGridViewFreeY)
        Me.GroupFreeTextY.Controls.Add(Me.ListBox2)
        Me.GroupFreeTextY.Location = New System.Drawing.Point(304, 5)
        Me.GroupFreeTextY.Name = "GroupFreeTextY"
        Me.GroupFreeTextY.Size = New System.Drawing.Size(296, 150)
        Me.GroupFreeTextY.TabIndex = 4
        Me.GroupFreeTextY.Text = "FreeTextY"
        Me.GroupFreeTextY.TabStop = False
        Me.GroupFreeTextY.Visible = False
        '
        'DataGridViewFreeY
        '
        Me.DataGridViewFreeY.AllowUserToAddRows = False
        Me.DataGridViewFreeY.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewFreeY.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DataGridViewFreeY.RowHeadersVisible = False
        Me.DataGridViewFreeY.Location = New System.Drawing.Point(6, 18)
        Me.DataGridViewFreeY.Name = "DataGridViewFreeY"
        Me.DataGridViewFreeY.Size = New System.Drawing.Size(280, 110)
        Me.DataGridViewFreeY.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(6, 134)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(120, 40)
        Me.ListBox2.TabIndex = 1
        Me.ListBox2.Visible = False
        '
        'Button戻る
        '
        Me.Button戻る.Location = New System.Drawing.Point(330, 161)
        Me.Button戻る.Name = "Button戻る"
        Me.Button戻る.Size = New System.Drawing.Size(75, 23)
        Me.Button戻る.TabIndex = 5
        Me.Button戻る.Tag = "2"
        Me.Button戻る.Text = "戻る"
        Me.Button戻る.UseVisualStyleBackColor = True
        Me.Button戻る.Visible = False
        '
        'GroupFreeTextX
        '
        Me.GroupFreeTextX.Controls.Add(Me.DataGridViewFreeX)
        Me.GroupFreeTextX.Controls.Add(Me.ListBox1)
        Me.GroupFreeTextX.Location = New System.Drawing.Point(5, 5)
        Me.GroupFreeTextX.Name = "GroupFreeTextX"
        Me.GroupFreeTextX.Size = New System.Drawing.Size(296, 150)
        Me.GroupFreeTextX.TabIndex = 6
        Me.GroupFreeTextX.Text = "FreeTextX"
        Me.GroupFreeTextX.TabStop = False
        Me.GroupFreeTextX.Visible = False
        '
        'DataGridViewFreeX
        '
        Me.DataGridViewFreeX.AllowUserToAddRows = False
        Me.DataGridViewFreeX.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewFreeX.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridViewFreeX.RowHeadersVisible = False
        Me.DataGridViewFreeX.Location = New System.Drawing.Point(6, 18)
        Me.DataGridViewFreeX.Name = "DataGridViewFreeX"
        Me.DataGridViewFreeX.Size = New System.Drawing.Size(280, 110)
        Me.DataGridViewFreeX.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(6, 134)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(120, 40)
        Me.ListBox1.TabIndex = 1
        Me.ListBox1.Visible = False
        '
        'Button設定
        '
        Me.Button設定.Location = New System.Drawing.Point(196, 161)
        Me.Button設定.Name = "Button設定"
        Me.Button設定.Size = New System.Drawing.Size(75, 23)
        Me.Button設定.TabIndex = 7
        Me.Button設定.Tag = "1"
        Me.Button設定.Text = "設定"
        Me.Button設定.UseVisualStyleBackColor = True
        Me.Button設定.Visible = False
        '
        'Group重心剛心
        '
        Me.Group重心剛心.Controls.Add(Me.ListView1)
        Me.Group重心剛心.Controls.Add(Me.Label重剛心差Ｘ方向)
        Me.Group重心剛心.Controls.Add(Me.Label重剛心差Ｙ方向)
        Me.Group重心剛心.Location = New System.Drawing.Point(2, 3)
        Me.Group重心剛心.Name = "Group重心剛心"
        Me.Group重心剛心.Size = New System.Drawing.Size(305, 170)
        Me.Group重心剛心.TabIndex = 8
        Me.Group重心剛心.Text = "重心剛心"
        Me.Group重心剛心.TabStop = False
        Me.Group重心剛心.Visible = False
        '
        'ListView1
        '
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(6, 18)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(300, 110)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Label重剛心差Ｘ方向
        '
        Me.Label重剛心差Ｘ方向.AutoSize = True
        Me.Label重剛心差Ｘ方向.Location = New System.Drawing.Point(6, 134)
        Me.Label重剛心差Ｘ方向.Name = "Label重剛心差Ｘ方向"
        Me.Label重剛心差Ｘ方向.Size = New System.Drawing.Size(88, 12)
        Me.Label重剛心差Ｘ方向.TabIndex = 1
        Me.Label重剛心差Ｘ方向.Text = "重剛心差Ｘ方向"
        '
        'Label重剛心差Ｙ方向
        '
        Me.Label重剛心差Ｙ方向.AutoSize = True
        Me.Label重剛心差Ｙ方向.Location = New System.Drawing.Point(100, 134)
        Me.Label重剛心差Ｙ方向.Name = "Label重剛心差Ｙ方向"
        Me.Label重剛心差Ｙ方向.Size = New System.Drawing.Size(88, 12)
        Me.Label重剛心差Ｙ方向.TabIndex = 2
        Me.Label重剛心差Ｙ方向.Text = "重剛心差Ｙ方向"
        '
        'Group直下率
        '
        Me.Group直下率.Controls.Add(Me.LabelＸ直下率)
        Me.Group直下率.Controls.Add(Me.LabelＹ直下率)
        Me.Group直下率.Controls.Add(Me.LabelＸ直下率判定)
        Me.Group直下率.Controls.Add(Me.LabelＹ直下率判定)
        Me.Group直下率.Controls.Add(Me.Label柱直下率判定)
        Me.Group直下率.Controls.Add(Me.Label柱直下率)
        Me.Group直下率.Controls.Add(Me.Label202)
        Me.Group直下率.Location = New System.Drawing.Point(2, 3)
        Me.Group直下率.Name = "Group直下率"
        Me.Group直下率.Size = New System.Drawing.Size(96, 75)
        Me.Group直下率.TabIndex = 9
        Me.Group直下率.Text = "直下率"
        Me.Group直下率.TabStop = False
        Me.Group直下率.Visible = False
        '
        'LabelＸ直下率
        '
        Me.LabelＸ直下率.AutoSize = True
        Me.LabelＸ直下率.Location = New System.Drawing.Point(4, 16)
        Me.LabelＸ直下率.Name = "LabelＸ直下率"
        Me.LabelＸ直下率.Size = New System.Drawing.Size(52, 12)
        Me.LabelＸ直下率.TabIndex = 0
        Me.LabelＸ直下率.Text = "Ｘ直下率"
        '
        'LabelＹ直下率
        '
        Me.LabelＹ直下率.AutoSize = True
        Me.LabelＹ直下率.Location = New System.Drawing.Point(4, 34)
        Me.LabelＹ直下率.Name = "LabelＹ直下率"
        Me.LabelＹ直下率.Size = New System.Drawing.Size(52, 12)
        Me.LabelＹ直下率.TabIndex = 1
        Me.LabelＹ直下率.Text = "Ｙ直下率"
        '
        'LabelＸ直下率判定
        '
        Me.LabelＸ直下率判定.AutoSize = True
        Me.LabelＸ直下率判定.Location = New System.Drawing.Point(44, 16)
        Me.LabelＸ直下率判定.Name = "LabelＸ直下率判定"
        Me.LabelＸ直下率判定.Size = New System.Drawing.Size(76, 12)
        Me.LabelＸ直下率判定.TabIndex = 2
        Me.LabelＸ直下率判定.Text = "Ｘ直下率判定"
        '
        'LabelＹ直下率判定
        '
        Me.LabelＹ直下率判定.AutoSize = True
        Me.LabelＹ直下率判定.Location = New System.Drawing.Point(44, 34)
        Me.LabelＹ直下率判定.Name = "LabelＹ直下率判定"
        Me.LabelＹ直下率判定.Size = New System.Drawing.Size(76, 12)
        Me.LabelＹ直下率判定.TabIndex = 3
        Me.LabelＹ直下率判定.Text = "Ｙ直下率判定"
        '
        'Label柱直下率判定
        '
        Me.Label柱直下率判定.AutoSize = True
        Me.Label柱直下率判定.Location = New System.Drawing.Point(44, 52)
        Me.Label柱直下率判定.Name = "Label柱直下率判定"
        Me.Label柱直下率判定.Size = New System.Drawing.Size(76, 12)
        Me.Label柱直下率判定.TabIndex = 4
        Me.Label柱直下率判定.Text = "柱直下率判定"
        '
        'Label柱直下率
        '
        Me.Label柱直下率.AutoSize = True
        Me.Label柱直下率.Location = New System.Drawing.Point(4, 52)
        Me.Label柱直下率.Name = "Label柱直下率"
        Me.Label柱直下率.Size = New System.Drawing.Size(52, 12)
        Me.Label柱直下率.TabIndex = 5
        Me.Label柱直下率.Text = "柱直下率"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(6, 126)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(52, 12)
        Me.Label202.TabIndex = 6
        Me.Label202.Text = "Label202"
        '
        'Group隅部両方向
        '
        Me.Group隅部両方向.Controls.Add(Me.Label隅両率)
        Me.Group隅部両方向.Controls.Add(Me.Label隅両率判定)
        Me.Group隅部両方向.Location = New System.Drawing.Point(100, 3)
        Me.Group隅部両方向.Name = "Group隅部両方向"
        Me.Group隅部両方向.Size = New System.Drawing.Size(104, 75)
        Me.Group隅部両方向.TabIndex = 10
        Me.Group隅部両方向.Text = "隅部両方向"
        Me.Group隅部両方向.TabStop = False
        Me.Group隅部両方向.Visible = False
        '
        'Label隅両率
        '
        Me.Label隅両率.AutoSize = True
        Me.Label隅両率.Location = New System.Drawing.Point(6, 18)
        Me.Label隅両率.Name = "Label隅両率"
        Me.Label隅両率.Size = New System.Drawing.Size(40, 12)
        Me.Label隅両率.TabIndex = 0
        Me.Label隅両率.Text = "隅両率"
        '
        'Label隅両率判定
        '
        Me.Label隅両率判定.AutoSize = True
        Me.Label隅両率判定.Location = New System.Drawing.Point(6, 36)
        Me.Label隅両率判定.Name = "Label隅両率判定"
        Me.Label隅両率判定.Size = New System.Drawing.Size(64, 12)
        Me.Label隅両率判定.TabIndex = 1
        Me.Label隅両率判定.Text = "隅両率判定"
        '
        'Group隅部片方向
        '
        Me.Group隅部片方向.Controls.Add(Me.Label隅片率)
        Me.Group隅部片方向.Controls.Add(Me.Label隅片率判定)
        Me.Group隅部片方向.Location = New System.Drawing.Point(206, 3)
        Me.Group隅部片方向.Name = "Group隅部片方向"
        Me.Group隅部片方向.Size = New System.Drawing.Size(104, 75)
        Me.Group隅部片方向.TabIndex = 11
        Me.Group隅部片方向.Text = "隅部片方向"
        Me.Group隅部片方向.TabStop = False
        Me.Group隅部片方向.Visible = False
        '
        'Label隅片率
        '
        Me.Label隅片率.AutoSize = True
        Me.Label隅片率.Location = New System.Drawing.Point(6, 18)
        Me.Label隅片率.Name = "Label隅片率"
        Me.Label隅片率.Size = New System.Drawing.Size(40, 12)
        Me.Label隅片率.TabIndex = 0
        Me.Label隅片率.Text = "隅片率"
        '
        'Label隅片率判定
        '
        Me.Label隅片率判定.AutoSize = True
        Me.Label隅片率判定.Location = New System.Drawing.Point(6, 36)
        Me.Label隅片率判定.Name = "Label隅片率判定"
        Me.Label隅片率判定.Size = New System.Drawing.Size(64, 12)
        Me.Label隅片率判定.TabIndex = 1
        Me.Label隅片率判定.Text = "隅片率判定"
        '
        'Panel隅部判定表
        '
        Me.Panel隅部判定表.Location = New System.Drawing.Point(2, 80)
        Me.Panel隅部判定表.Name = "Panel隅部判定表"
        Me.Panel隅部判定表.Size = New System.Drawing.Size(378, 120)
        Me.Panel隅部判定表.TabIndex = 12
        Me.Panel隅部判定表.Visible = False
        '
        'Label隅部注意書
        '
        Me.Label隅部注意書.AutoSize = True
        Me.Label隅部注意書.Location = New System.Drawing.Point(2, 205)
        Me.Label隅部注意書.Name = "Label隅部注意書"
        Me.Label隅部注意書.Size = New System.Drawing.Size(64, 12)
        Me.Label隅部注意書.TabIndex = 13
        Me.Label隅部注意書.Text = "隅部注意書"
        Me.Label隅部注意書.Visible = False
        '
        'Group階数
        '
        Me.Group階数.Controls.Add(Me.Radio１階)
        Me.Group階数.Controls.Add(Me.Radio２階)
        Me.Group階数.Controls.Add(Me.Radio３階)
        Me.Group階数.Location = New System.Drawing.Point(312, 3)
        Me.Group階数.Name = "Group階数"
        Me.Group階数.Size = New System.Drawing.Size(70, 75)
        Me.Group階数.TabIndex = 14
        Me.Group階数.Text = "階数"
        Me.Group階数.TabStop = False
        Me.Group階数.Visible = False
        '
        'Radio１階
        '
        Me.Radio１階.AutoSize = True
        Me.Radio１階.Location = New System.Drawing.Point(8, 16)
        Me.Radio１階.Name = "Radio１階"
        Me.Radio１階.Size = New System.Drawing.Size(56, 16)
        Me.Radio１階.TabIndex = 0
        Me.Radio１階.Tag = "0"
        Me.Radio１階.Text = "１階"
        Me.Radio１階.UseVisualStyleBackColor = True
        '
        'Radio２階
        '
        Me.Radio２階.AutoSize = True
        Me.Radio２階.Location = New System.Drawing.Point(8, 34)
        Me.Radio２階.Name = "Radio２階"
        Me.Radio２階.Size = New System.Drawing.Size(56, 16)
        Me.Radio２階.TabIndex = 1
        Me.Radio２階.Tag = "1"
        Me.Radio２階.Text = "２階"
        Me.Radio２階.UseVisualStyleBackColor = True
        '
        'Radio３階
        '
        Me.Radio３階.AutoSize = True
        Me.Radio３階.Location = New System.Drawing.Point(8, 52)
        Me.Radio３階.Name = "Radio３階"
        Me.Radio３階.Size = New System.Drawing.Size(56, 16)
        Me.Radio３階.TabIndex = 2
        Me.Radio３階.Tag = "2"
        Me.Radio３階.Text = "３階"
        Me.Radio３階.UseVisualStyleBackColor = True
        '
        'Group水平構面仕様
        '
        Me.Group水平構面仕様.Controls.Add(Me.Label25)
        Me.Group水平構面仕様.Controls.Add(Me.ListView3)
        Me.Group水平構面仕様.Controls.Add(Me.Check最前面)
        Me.Group水平構面仕様.Controls.Add(Me.Label仕様番号)
        Me.Group水平構面仕様.Location = New System.Drawing.Point(4, 3)
        Me.Group水平構面仕様.Name = "Group水平構面仕様"
        Me.Group水平構面仕様.Size = New System.Drawing.Size(768, 250)
        Me.Group水平構面仕様.TabIndex = 15
        Me.Group水平構面仕様.Text = "水平構面仕様"
        Me.Group水平構面仕様.TabStop = False
        Me.Group水平構面仕様.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 12)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Label25"
        '
        'ListView3
        '
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.Location = New System.Drawing.Point(6, 36)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(740, 180)
        Me.ListView3.TabIndex = 1
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'Check最前面
        '
        Me.Check最前面.AutoSize = True
        Me.Check最前面.Location = New System.Drawing.Point(6, 222)
        Me.Check最前面.Name = "Check最前面"
        Me.Check最前面.Size = New System.Drawing.Size(56, 16)
        Me.Check最前面.TabIndex = 2
        Me.Check最前面.Text = "最前面"
        Me.Check最前面.UseVisualStyleBackColor = True
        '
        'Label仕様番号
        '
        Me.Label仕様番号.AutoSize = True
        Me.Label仕様番号.Location = New System.Drawing.Point(68, 222)
        Me.Label仕様番号.Name = "Label仕様番号"
        Me.Label仕様番号.Size = New System.Drawing.Size(52, 12)
        Me.Label仕様番号.TabIndex = 3
        Me.Label仕様番号.Text = "仕様番号"
        '
        'Group軒上外壁説明
        '
        Me.Group軒上外壁説明.Controls.Add(Me.Group軒上外壁説明3)
        Me.Group軒上外壁説明.Controls.Add(Me.Label10)
        Me.Group軒上外壁説明.Controls.Add(Me.Button軒上外壁説明戻る)
        Me.Group軒上外壁説明.Controls.Add(Me.Button軒上外壁説明設定)
        Me.Group軒上外壁説明.Controls.Add(Me.Group軒上外壁説明2)
        Me.Group軒上外壁説明.Controls.Add(Me.Group軒上外壁説明R)
        Me.Group軒上外壁説明.Location = New System.Drawing.Point(4, 3)
        Me.Group軒上外壁説明.Name = "Group軒上外壁説明"
        Me.Group軒上外壁説明.Size = New System.Drawing.Size(590, 375)
        Me.Group軒上外壁説明.TabIndex = 16
        Me.Group軒上外壁説明.Text = "軒上外壁説明"
        Me.Group軒上外壁説明.TabStop = False
        Me.Group軒上外壁説明.Visible = False
        '
        'Group軒上外壁説明3
        '
        Me.Group軒上外壁説明3.Controls.Add(Me.Label173)
        Me.Group軒上外壁説明3.Controls.Add(Me.Text軒上外壁説明3)
        Me.Group軒上外壁説明3.Location = New System.Drawing.Point(10, 120)
        Me.Group軒上外壁説明3.Name = "Group軒上外壁説明3"
        Me.Group軒上外壁説明3.Size = New System.Drawing.Size(570, 100)
        Me.Group軒上外壁説明3.TabIndex = 0
        Me.Group軒上外壁説明3.Text = "軒上外壁説明3"
        Me.Group軒上外壁説明3.TabStop = False
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(6, 15)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(52, 12)
        Me.Label173.TabIndex = 0
        Me.Label173.Text = "Label173"
        '
        'Text軒上外壁説明3
        '
        Me.Text軒上外壁説明3.Location = New System.Drawing.Point(6, 28)
        Me.Text軒上外壁説明3.Multiline = True
        Me.Text軒上外壁説明3.Name = "Text軒上外壁説明3"
        Me.Text軒上外壁説明3.Size = New System.Drawing.Size(550, 70)
        Me.Text軒上外壁説明3.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 330)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 12)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Label10"
        '
        'Button軒上外壁説明戻る
        '
        Me.Button軒上外壁説明戻る.Location = New System.Drawing.Point(478, 340)
        Me.Button軒上外壁説明戻る.Name = "Button軒上外壁説明戻る"
        Me.Button軒上外壁説明戻る.Size = New System.Drawing.Size(108, 23)
        Me.Button軒上外壁説明戻る.TabIndex = 2
        Me.Button軒上外壁説明戻る.Text = "軒上外壁説明戻る"
        Me.Button軒上外壁説明戻る.UseVisualStyleBackColor = True
        '
        'Button軒上外壁説明設定
        '
        Me.Button軒上外壁説明設定.Location = New System.Drawing.Point(366, 340)
        Me.Button軒上外壁説明設定.Name = "Button軒上外壁説明設定"
        Me.Button軒上外壁説明設定.Size = New System.Drawing.Size(108, 23)
        Me.Button軒上外壁説明設定.TabIndex = 3
        Me.Button軒上外壁説明設定.Text = "軒上外壁説明設定"
        Me.Button軒上外壁説明設定.UseVisualStyleBackColor = True
        '
        'Group軒上外壁説明2
        '
        Me.Group軒上外壁説明2.Controls.Add(Me.Label169)
        Me.Group軒上外壁説明2.Controls.Add(Me.Text軒上外壁説明2)
        Me.Group軒上外壁説明2.Location = New System.Drawing.Point(10, 225)
        Me.Group軒上外壁説明2.Name = "Group軒上外壁説明2"
        Me.Group軒上外壁説明2.Size = New System.Drawing.Size(570, 100)
        Me.Group軒上外壁説明2.TabIndex = 4
        Me.Group軒上外壁説明2.Text = "軒上外壁説明2"
        Me.Group軒上外壁説明2.TabStop = False
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(6, 15)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(52, 12)
        Me.Label169.TabIndex = 0
        Me.Label169.Text = "Label169"
        '
        'Text軒上外壁説明2
        '
        Me.Text軒上外壁説明2.Location = New System.Drawing.Point(6, 28)
        Me.Text軒上外壁説明2.Multiline = True
        Me.Text軒上外壁説明2.Name = "Text軒上外壁説明2"
        Me.Text軒上外壁説明2.Size = New System.Drawing.Size(550, 70)
        Me.Text軒上外壁説明2.TabIndex = 1
        '
        'Group軒上外壁説明R
        '
        Me.Group軒上外壁説明R.Controls.Add(Me.Label845)
        Me.Group軒上外壁説明R.Controls.Add(Me.Text軒上外壁説明R)
        Me.Group軒上外壁説明R.Location = New System.Drawing.Point(10, 15)
        Me.Group軒上外壁説明R.Name = "Group軒上外壁説明R"
        Me.Group軒上外壁説明R.Size = New System.Drawing.Size(570, 100)
        Me.Group軒上外壁説明R.TabIndex = 5
        Me.Group軒上外壁説明R.Text = "軒上外壁説明R"
        Me.Group軒上外壁説明R.TabStop = False
        '
        'Label845
        '
        Me.Label845.AutoSize = True
        Me.Label845.Location = New System.Drawing.Point(6, 15)
        Me.Label845.Name = "Label845"
        Me.Label845.Size = New System.Drawing.Size(52, 12)
        Me.Label845.TabIndex = 0
        Me.Label845.Text = "Label845"
        '
        'Text軒上外壁説明R
        '
        Me.Text軒上外壁説明R.Location = New System.Drawing.Point(6, 28)
        Me.Text軒上外壁説明R.Multiline = True
        Me.Text軒上外壁説明R.Name = "Text軒上外壁説明R"
        Me.Text軒上外壁説明R.Size = New System.Drawing.Size(550, 70)
        Me.Text軒上外壁説明R.TabIndex = 1
        '
        'Panel建告1460
        '
        Me.Panel建告1460.Controls.Add(Me.Group建告1460)
        Me.Panel建告1460.Controls.Add(Me.Button建告1460戻る)
        Me.Panel建告1460.AutoScroll = True
        Me.Panel建告1460.Location = New System.Drawing.Point(5, 5)
        Me.Panel建告1460.Name = "Panel建告1460"
        Me.Panel建告1460.Size = New System.Drawing.Size(785, 320)
        Me.Panel建告1460.TabIndex = 17
        Me.Panel建告1460.Visible = False
        '
        'Group建告1460
        '
        Me.Group建告1460.Controls.Add(Me.Label222)
        Me.Group建告1460.Controls.Add(Me.Label221)
        Me.Group建告1460.Controls.Add(Me.Label220)
        Me.Group建告1460.Controls.Add(Me.Label219)
        Me.Group建告1460.Controls.Add(Me.Label218)
        Me.Group建告1460.Controls.Add(Me.Label217)
        Me.Group建告1460.Controls.Add(Me.Label216)
        Me.Group建告1460.Controls.Add(Me.Label215)
        Me.Group建告1460.Controls.Add(Me.Label214)
        Me.Group建告1460.Controls.Add(Me.Label213)
        Me.Group建告1460.Controls.Add(Me.Label212)
        Me.Group建告1460.Controls.Add(Me.Label211)
        Me.Group建告1460.Controls.Add(Me.Label210)
        Me.Group建告1460.Controls.Add(Me.Label201)
        Me.Group建告1460.Controls.Add(Me.Label183)
        Me.Group建告1460.Controls.Add(Me.Buttonは02)
        Me.Group建告1460.Controls.Add(Me.Buttonは05)
        Me.Group建告1460.Controls.Add(Me.Buttonは04)
        Me.Group建告1460.Controls.Add(Me.Buttonは03)
        Me.Group建告1460.Controls.Add(Me.Buttonち02)
        Me.Group建告1460.Controls.Add(Me.Buttonと02)
        Me.Group建告1460.Controls.Add(Me.Buttonと05)
        Me.Group建告1460.Controls.Add(Me.Buttonと03)
        Me.Group建告1460.Controls.Add(Me.Buttonと06)
        Me.Group建告1460.Controls.Add(Me.Buttonと04)
        Me.Group建告1460.Controls.Add(Me.Buttonほ02)
        Me.Group建告1460.Controls.Add(Me.Buttonに05)
        Me.Group建告1460.Controls.Add(Me.Buttonに04)
        Me.Group建告1460.Controls.Add(Me.Buttonに03)
        Me.Group建告1460.Controls.Add(Me.Buttonに02)
        Me.Group建告1460.Controls.Add(Me.Buttonろ10)
        Me.Group建告1460.Controls.Add(Me.Buttonろ07)
        Me.Group建告1460.Controls.Add(Me.Buttonろ09)
        Me.Group建告1460.Controls.Add(Me.Buttonろ08)
        Me.Group建告1460.Controls.Add(Me.Buttonろ06)
        Me.Group建告1460.Controls.Add(Me.Buttonろ04)
        Me.Group建告1460.Controls.Add(Me.Buttonろ03)
        Me.Group建告1460.Controls.Add(Me.Buttonろ05)
        Me.Group建告1460.Controls.Add(Me.Buttonろ02)
        Me.Group建告1460.Controls.Add(Me.Buttonい07)
        Me.Group建告1460.Controls.Add(Me.Buttonい10)
        Me.Group建告1460.Controls.Add(Me.Buttonい08)
        Me.Group建告1460.Controls.Add(Me.Buttonい05)
        Me.Group建告1460.Controls.Add(Me.Buttonい04)
        Me.Group建告1460.Controls.Add(Me.Buttonい03)
        Me.Group建告1460.Controls.Add(Me.Buttonい02)
        Me.Group建告1460.Controls.Add(Me.Buttonい06)
        Me.Group建告1460.Controls.Add(Me.Buttonい09)
        Me.Group建告1460.Controls.Add(Me.Buttonぬ01)
        Me.Group建告1460.Controls.Add(Me.Buttonり01)
        Me.Group建告1460.Controls.Add(Me.Buttonち01)
        Me.Group建告1460.Controls.Add(Me.Buttonと01)
        Me.Group建告1460.Controls.Add(Me.Buttonへ01)
        Me.Group建告1460.Controls.Add(Me.Buttonほ01)
        Me.Group建告1460.Controls.Add(Me.Buttonに01)
        Me.Group建告1460.Controls.Add(Me.Buttonは01)
        Me.Group建告1460.Controls.Add(Me.Buttonろ01)
        Me.Group建告1460.Controls.Add(Me.Buttonい01)
        Me.Group建告1460.Controls.Add(Me.Label287)
        Me.Group建告1460.Controls.Add(Me.Label286)
        Me.Group建告1460.Controls.Add(Me.ShapeContainer9)
        Me.Group建告1460.Location = New System.Drawing.Point(3, 3)
        Me.Group建告1460.Name = "Group建告1460"
        Me.Group建告1460.Size = New System.Drawing.Size(766, 201)
        Me.Group建告1460.TabIndex = 0
        Me.Group建告1460.Text = "建告1460"
        Me.Group建告1460.TabStop = False
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.Location = New System.Drawing.Point(6, 18)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(52, 12)
        Me.Label222.TabIndex = 0
        Me.Label222.Text = "Label222"
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.Location = New System.Drawing.Point(64, 18)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(52, 12)
        Me.Label221.TabIndex = 1
        Me.Label221.Text = "Label221"
        '
        'Label220
        '
        Me.Label220.AutoSize = True
        Me.Label220.Location = New System.Drawing.Point(122, 18)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(52, 12)
        Me.Label220.TabIndex = 2
        Me.Label220.Text = "Label220"
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.Location = New System.Drawing.Point(180, 18)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(52, 12)
        Me.Label219.TabIndex = 3
        Me.Label219.Text = "Label219"
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(238, 18)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(52, 12)
        Me.Label218.TabIndex = 4
        Me.Label218.Text = "Label218"
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(296, 18)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(52, 12)
        Me.Label217.TabIndex = 5
        Me.Label217.Text = "Label217"
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(354, 18)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(52, 12)
        Me.Label216.TabIndex = 6
        Me.Label216.Text = "Label216"
        '
        'Label215
        '
        Me.Label215.AutoSize = True
        Me.Label215.Location = New System.Drawing.Point(412, 18)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(52, 12)
        Me.Label215.TabIndex = 7
        Me.Label215.Text = "Label215"
        '
        'Label214
        '
        Me.Label214.AutoSize = True
        Me.Label214.Location = New System.Drawing.Point(470, 18)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(52, 12)
        Me.Label214.TabIndex = 8
        Me.Label214.Text = "Label214"
        '
        'Label213
        '
        Me.Label213.AutoSize = True
        Me.Label213.Location = New System.Drawing.Point(528, 18)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(52, 12)
        Me.Label213.TabIndex = 9
        Me.Label213.Text = "Label213"
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.Location = New System.Drawing.Point(586, 18)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(52, 12)
        Me.Label212.TabIndex = 10
        Me.Label212.Text = "Label212"
        '
        'Label211
        '
        Me.Label211.AutoSize = True
        Me.Label211.Location = New System.Drawing.Point(644, 18)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(52, 12)
        Me.Label211.TabIndex = 11
        Me.Label211.Text = "Label211"
        '
        'Label210
        '
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(702, 18)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(52, 12)
        Me.Label210.TabIndex = 12
        Me.Label210.Text = "Label210"
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(6, 36)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(52, 12)
        Me.Label201.TabIndex = 13
        Me.Label201.Text = "Label201"
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(64, 36)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(52, 12)
        Me.Label183.TabIndex = 14
        Me.Label183.Text = "Label183"
        '
        'Buttonは02
        '
        Me.Buttonは02.Location = New System.Drawing.Point(122, 36)
        Me.Buttonは02.Name = "Buttonは02"
        Me.Buttonは02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonは02.TabIndex = 15
        Me.Buttonは02.Text = "は02"
        Me.Buttonは02.UseVisualStyleBackColor = True
        '
        'Buttonは05
        '
        Me.Buttonは05.Location = New System.Drawing.Point(203, 36)
        Me.Buttonは05.Name = "Buttonは05"
        Me.Buttonは05.Size = New System.Drawing.Size(75, 23)
        Me.Buttonは05.TabIndex = 16
        Me.Buttonは05.Text = "は05"
        Me.Buttonは05.UseVisualStyleBackColor = True
        '
        'Buttonは04
        '
        Me.Buttonは04.Location = New System.Drawing.Point(284, 36)
        Me.Buttonは04.Name = "Buttonは04"
        Me.Buttonは04.Size = New System.Drawing.Size(75, 23)
        Me.Buttonは04.TabIndex = 17
        Me.Buttonは04.Text = "は04"
        Me.Buttonは04.UseVisualStyleBackColor = True
        '
        'Buttonは03
        '
        Me.Buttonは03.Location = New System.Drawing.Point(365, 36)
        Me.Buttonは03.Name = "Buttonは03"
        Me.Buttonは03.Size = New System.Drawing.Size(75, 23)
        Me.Buttonは03.TabIndex = 18
        Me.Buttonは03.Text = "は03"
        Me.Buttonは03.UseVisualStyleBackColor = True
        '
        'Buttonち02
        '
        Me.Buttonち02.Location = New System.Drawing.Point(446, 36)
        Me.Buttonち02.Name = "Buttonち02"
        Me.Buttonち02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonち02.TabIndex = 19
        Me.Buttonち02.Text = "ち02"
        Me.Buttonち02.UseVisualStyleBackColor = True
        '
        'Buttonと02
        '
        Me.Buttonと02.Location = New System.Drawing.Point(527, 36)
        Me.Buttonと02.Name = "Buttonと02"
        Me.Buttonと02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと02.TabIndex = 20
        Me.Buttonと02.Text = "と02"
        Me.Buttonと02.UseVisualStyleBackColor = True
        '
        'Buttonと05
        '
        Me.Buttonと05.Location = New System.Drawing.Point(608, 36)
        Me.Buttonと05.Name = "Buttonと05"
        Me.Buttonと05.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと05.TabIndex = 21
        Me.Buttonと05.Text = "と05"
        Me.Buttonと05.UseVisualStyleBackColor = True
        '
        'Buttonと03
        '
        Me.Buttonと03.Location = New System.Drawing.Point(6, 65)
        Me.Buttonと03.Name = "Buttonと03"
        Me.Buttonと03.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと03.TabIndex = 22
        Me.Buttonと03.Text = "と03"
        Me.Buttonと03.UseVisualStyleBackColor = True
        '
        'Buttonと06
        '
        Me.Buttonと06.Location = New System.Drawing.Point(87, 65)
        Me.Buttonと06.Name = "Buttonと06"
        Me.Buttonと06.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと06.TabIndex = 23
        Me.Buttonと06.Text = "と06"
        Me.Buttonと06.UseVisualStyleBackColor = True
        '
        'Buttonと04
        '
        Me.Buttonと04.Location = New System.Drawing.Point(168, 65)
        Me.Buttonと04.Name = "Buttonと04"
        Me.Buttonと04.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと04.TabIndex = 24
        Me.Buttonと04.Text = "と04"
        Me.Buttonと04.UseVisualStyleBackColor = True
        '
        'Buttonほ02
        '
        Me.Buttonほ02.Location = New System.Drawing.Point(249, 65)
        Me.Buttonほ02.Name = "Buttonほ02"
        Me.Buttonほ02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonほ02.TabIndex = 25
        Me.Buttonほ02.Text = "ほ02"
        Me.Buttonほ02.UseVisualStyleBackColor = True
        '
        'Buttonに05
        '
        Me.Buttonに05.Location = New System.Drawing.Point(330, 65)
        Me.Buttonに05.Name = "Buttonに05"
        Me.Buttonに05.Size = New System.Drawing.Size(75, 23)
        Me.Buttonに05.TabIndex = 26
        Me.Buttonに05.Text = "に05"
        Me.Buttonに05.UseVisualStyleBackColor = True
        '
        'Buttonに04
        '
        Me.Buttonに04.Location = New System.Drawing.Point(411, 65)
        Me.Buttonに04.Name = "Buttonに04"
        Me.Buttonに04.Size = New System.Drawing.Size(75, 23)
        Me.Buttonに04.TabIndex = 27
        Me.Buttonに04.Text = "に04"
        Me.Buttonに04.UseVisualStyleBackColor = True
        '
        'Buttonに03
        '
        Me.Buttonに03.Location = New System.Drawing.Point(492, 65)
        Me.Buttonに03.Name = "Buttonに03"
        Me.Buttonに03.Size = New System.Drawing.Size(75, 23)
        Me.Buttonに03.TabIndex = 28
        Me.Buttonに03.Text = "に03"
        Me.Buttonに03.UseVisualStyleBackColor = True
        '
        'Buttonに02
        '
        Me.Buttonに02.Location = New System.Drawing.Point(573, 65)
        Me.Buttonに02.Name = "Buttonに02"
        Me.Buttonに02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonに02.TabIndex = 29
        Me.Buttonに02.Text = "に02"
        Me.Buttonに02.UseVisualStyleBackColor = True
        '
        'Buttonろ10
        '
        Me.Buttonろ10.Location = New System.Drawing.Point(654, 65)
        Me.Buttonろ10.Name = "Buttonろ10"
        Me.Buttonろ10.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ10.TabIndex = 30
        Me.Buttonろ10.Text = "ろ10"
        Me.Buttonろ10.UseVisualStyleBackColor = True
        '
        'Buttonろ07
        '
        Me.Buttonろ07.Location = New System.Drawing.Point(6, 94)
        Me.Buttonろ07.Name = "Buttonろ07"
        Me.Buttonろ07.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ07.TabIndex = 31
        Me.Buttonろ07.Text = "ろ07"
        Me.Buttonろ07.UseVisualStyleBackColor = True
        '
        'Buttonろ09
        '
        Me.Buttonろ09.Location = New System.Drawing.Point(87, 94)
        Me.Buttonろ09.Name = "Buttonろ09"
        Me.Buttonろ09.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ09.TabIndex = 32
        Me.Buttonろ09.Text = "ろ09"
        Me.Buttonろ09.UseVisualStyleBackColor = True
        '
        'Buttonろ08
        '
        Me.Buttonろ08.Location = New System.Drawing.Point(168, 94)
        Me.Buttonろ08.Name = "Buttonろ08"
        Me.Buttonろ08.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ08.TabIndex = 33
        Me.Buttonろ08.Text = "ろ08"
        Me.Buttonろ08.UseVisualStyleBackColor = True
        '
        'Buttonろ06
        '
        Me.Buttonろ06.Location = New System.Drawing.Point(249, 94)
        Me.Buttonろ06.Name = "Buttonろ06"
        Me.Buttonろ06.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ06.TabIndex = 34
        Me.Buttonろ06.Text = "ろ06"
        Me.Buttonろ06.UseVisualStyleBackColor = True
        '
        'Buttonろ04
        '
        Me.Buttonろ04.Location = New System.Drawing.Point(330, 94)
        Me.Buttonろ04.Name = "Buttonろ04"
        Me.Buttonろ04.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ04.TabIndex = 35
        Me.Buttonろ04.Text = "ろ04"
        Me.Buttonろ04.UseVisualStyleBackColor = True
        '
        'Buttonろ03
        '
        Me.Buttonろ03.Location = New System.Drawing.Point(411, 94)
        Me.Buttonろ03.Name = "Buttonろ03"
        Me.Buttonろ03.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ03.TabIndex = 36
        Me.Buttonろ03.Text = "ろ03"
        Me.Buttonろ03.UseVisualStyleBackColor = True
        '
        'Buttonろ05
        '
        Me.Buttonろ05.Location = New System.Drawing.Point(492, 94)
        Me.Buttonろ05.Name = "Buttonろ05"
        Me.Buttonろ05.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ05.TabIndex = 37
        Me.Buttonろ05.Text = "ろ05"
        Me.Buttonろ05.UseVisualStyleBackColor = True
        '
        'Buttonろ02
        '
        Me.Buttonろ02.Location = New System.Drawing.Point(573, 94)
        Me.Buttonろ02.Name = "Buttonろ02"
        Me.Buttonろ02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ02.TabIndex = 38
        Me.Buttonろ02.Text = "ろ02"
        Me.Buttonろ02.UseVisualStyleBackColor = True
        '
        'Buttonい07
        '
        Me.Buttonい07.Location = New System.Drawing.Point(654, 94)
        Me.Buttonい07.Name = "Buttonい07"
        Me.Buttonい07.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい07.TabIndex = 39
        Me.Buttonい07.Text = "い07"
        Me.Buttonい07.UseVisualStyleBackColor = True
        '
        'Buttonい10
        '
        Me.Buttonい10.Location = New System.Drawing.Point(6, 123)
        Me.Buttonい10.Name = "Buttonい10"
        Me.Buttonい10.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい10.TabIndex = 40
        Me.Buttonい10.Text = "い10"
        Me.Buttonい10.UseVisualStyleBackColor = True
        '
        'Buttonい08
        '
        Me.Buttonい08.Location = New System.Drawing.Point(87, 123)
        Me.Buttonい08.Name = "Buttonい08"
        Me.Buttonい08.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい08.TabIndex = 41
        Me.Buttonい08.Text = "い08"
        Me.Buttonい08.UseVisualStyleBackColor = True
        '
        'Buttonい05
        '
        Me.Buttonい05.Location = New System.Drawing.Point(168, 123)
        Me.Buttonい05.Name = "Buttonい05"
        Me.Buttonい05.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい05.TabIndex = 42
        Me.Buttonい05.Text = "い05"
        Me.Buttonい05.UseVisualStyleBackColor = True
        '
        'Buttonい04
        '
        Me.Buttonい04.Location = New System.Drawing.Point(249, 123)
        Me.Buttonい04.Name = "Buttonい04"
        Me.Buttonい04.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい04.TabIndex = 43
        Me.Buttonい04.Text = "い04"
        Me.Buttonい04.UseVisualStyleBackColor = True
        '
        'Buttonい03
        '
        Me.Buttonい03.Location = New System.Drawing.Point(330, 123)
        Me.Buttonい03.Name = "Buttonい03"
        Me.Buttonい03.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい03.TabIndex = 44
        Me.Buttonい03.Text = "い03"
        Me.Buttonい03.UseVisualStyleBackColor = True
        '
        'Buttonい02
        '
        Me.Buttonい02.Location = New System.Drawing.Point(411, 123)
        Me.Buttonい02.Name = "Buttonい02"
        Me.Buttonい02.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい02.TabIndex = 45
        Me.Buttonい02.Text = "い02"
        Me.Buttonい02.UseVisualStyleBackColor = True
        '
        'Buttonい06
        '
        Me.Buttonい06.Location = New System.Drawing.Point(492, 123)
        Me.Buttonい06.Name = "Buttonい06"
        Me.Buttonい06.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい06.TabIndex = 46
        Me.Buttonい06.Text = "い06"
        Me.Buttonい06.UseVisualStyleBackColor = True
        '
        'Buttonい09
        '
        Me.Buttonい09.Location = New System.Drawing.Point(573, 123)
        Me.Buttonい09.Name = "Buttonい09"
        Me.Buttonい09.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい09.TabIndex = 47
        Me.Buttonい09.Text = "い09"
        Me.Buttonい09.UseVisualStyleBackColor = True
        '
        'Buttonぬ01
        '
        Me.Buttonぬ01.Location = New System.Drawing.Point(654, 123)
        Me.Buttonぬ01.Name = "Buttonぬ01"
        Me.Buttonぬ01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonぬ01.TabIndex = 48
        Me.Buttonぬ01.Text = "ぬ01"
        Me.Buttonぬ01.UseVisualStyleBackColor = True
        '
        'Buttonり01
        '
        Me.Buttonり01.Location = New System.Drawing.Point(6, 152)
        Me.Buttonり01.Name = "Buttonり01"
        Me.Buttonり01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonり01.TabIndex = 49
        Me.Buttonり01.Text = "り01"
        Me.Buttonり01.UseVisualStyleBackColor = True
        '
        'Buttonち01
        '
        Me.Buttonち01.Location = New System.Drawing.Point(87, 152)
        Me.Buttonち01.Name = "Buttonち01"
        Me.Buttonち01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonち01.TabIndex = 50
        Me.Buttonち01.Text = "ち01"
        Me.Buttonち01.UseVisualStyleBackColor = True
        '
        'Buttonと01
        '
        Me.Buttonと01.Location = New System.Drawing.Point(168, 152)
        Me.Buttonと01.Name = "Buttonと01"
        Me.Buttonと01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonと01.TabIndex = 51
        Me.Buttonと01.Text = "と01"
        Me.Buttonと01.UseVisualStyleBackColor = True
        '
        'Buttonへ01
        '
        Me.Buttonへ01.Location = New System.Drawing.Point(249, 152)
        Me.Buttonへ01.Name = "Buttonへ01"
        Me.Buttonへ01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonへ01.TabIndex = 52
        Me.Buttonへ01.Text = "へ01"
        Me.Buttonへ01.UseVisualStyleBackColor = True
        '
        'Buttonほ01
        '
        Me.Buttonほ01.Location = New System.Drawing.Point(330, 152)
        Me.Buttonほ01.Name = "Buttonほ01"
        Me.Buttonほ01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonほ01.TabIndex = 53
        Me.Buttonほ01.Text = "ほ01"
        Me.Buttonほ01.UseVisualStyleBackColor = True
        '
        'Buttonに01
        '
        Me.Buttonに01.Location = New System.Drawing.Point(411, 152)
        Me.Buttonに01.Name = "Buttonに01"
        Me.Buttonに01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonに01.TabIndex = 54
        Me.Buttonに01.Text = "に01"
        Me.Buttonに01.UseVisualStyleBackColor = True
        '
        'Buttonは01
        '
        Me.Buttonは01.Location = New System.Drawing.Point(492, 152)
        Me.Buttonは01.Name = "Buttonは01"
        Me.Buttonは01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonは01.TabIndex = 55
        Me.Buttonは01.Text = "は01"
        Me.Buttonは01.UseVisualStyleBackColor = True
        '
        'Buttonろ01
        '
        Me.Buttonろ01.Location = New System.Drawing.Point(573, 152)
        Me.Buttonろ01.Name = "Buttonろ01"
        Me.Buttonろ01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonろ01.TabIndex = 56
        Me.Buttonろ01.Text = "ろ01"
        Me.Buttonろ01.UseVisualStyleBackColor = True
        '
        'Buttonい01
        '
        Me.Buttonい01.Location = New System.Drawing.Point(654, 152)
        Me.Buttonい01.Name = "Buttonい01"
        Me.Buttonい01.Size = New System.Drawing.Size(75, 23)
        Me.Buttonい01.TabIndex = 57
        Me.Buttonい01.Text = "い01"
        Me.Buttonい01.UseVisualStyleBackColor = True
        '
        'Label287
        '
        Me.Label287.AutoSize = True
        Me.Label287.Location = New System.Drawing.Point(6, 181)
        Me.Label287.Name = "Label287"
        Me.Label287.Size = New System.Drawing.Size(52, 12)
        Me.Label287.TabIndex = 58
        Me.Label287.Text = "Label287"
        '
        'Label286
        '
        Me.Label286.AutoSize = True
        Me.Label286.Location = New System.Drawing.Point(64, 181)
        Me.Label286.Name = "Label286"
        Me.Label286.Size = New System.Drawing.Size(52, 12)
        Me.Label286.TabIndex = 59
        Me.Label286.Text = "Label286"
        '
        'ShapeContainer9
        '
        Me.ShapeContainer9.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer9.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer9.Name = "ShapeContainer9"
        Me.ShapeContainer9.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape124, Me.LineShape123, Me.LineShape122, Me.LineShape121, Me.LineShape120, Me.LineShape119, Me.LineShape118, Me.LineShape117, Me.LineShape116, Me.LineShape115, Me.LineShape114, Me.LineShape113, Me.LineShape112})
        Me.ShapeContainer9.Size = New System.Drawing.Size(760, 182)
        Me.ShapeContainer9.TabIndex = 60
        Me.ShapeContainer9.TabStop = False
        '
        'LineShape124
        '
        Me.LineShape124.Name = "LineShape124"
        Me.LineShape124.X1 = 4
        Me.LineShape124.X2 = 754
        Me.LineShape124.Y1 = 25
        Me.LineShape124.Y2 = 25
        '
        'LineShape123
        '
        Me.LineShape123.Name = "LineShape123"
        Me.LineShape123.X1 = 4
        Me.LineShape123.X2 = 754
        Me.LineShape123.Y1 = 37
        Me.LineShape123.Y2 = 37
        '
        'LineShape122
        '
        Me.LineShape122.Name = "LineShape122"
        Me.LineShape122.X1 = 4
        Me.LineShape122.X2 = 754
        Me.LineShape122.Y1 = 48
        Me.LineShape122.Y2 = 48
        '
        'LineShape121
        '
        Me.LineShape121.Name = "LineShape121"
        Me.LineShape121.X1 = 4
        Me.LineShape121.X2 = 754
        Me.LineShape121.Y1 = 60
        Me.LineShape121.Y2 = 60
        '
        'LineShape120
        '
        Me.LineShape120.Name = "LineShape120"
        Me.LineShape120.X1 = 4
        Me.LineShape120.X2 = 754
        Me.LineShape120.Y1 = 71
        Me.LineShape120.Y2 = 71
        '
        'LineShape119
        '
        Me.LineShape119.Name = "LineShape119"
        Me.LineShape119.X1 = 4
        Me.LineShape119.X2 = 754
        Me.LineShape119.Y1 = 83
        Me.LineShape119.Y2 = 83
        '
        'LineShape118
        '
        Me.LineShape118.Name = "LineShape118"
        Me.LineShape118.X1 = 4
        Me.LineShape118.X2 = 754
        Me.LineShape118.Y1 = 95
        Me.LineShape118.Y2 = 95
        '
        'LineShape117
        '
        Me.LineShape117.Name = "LineShape117"
        Me.LineShape117.X1 = 4
        Me.LineShape117.X2 = 754
        Me.LineShape117.Y1 = 106
        Me.LineShape117.Y2 = 106
        '
        'LineShape116
        '
        Me.LineShape116.Name = "LineShape116"
        Me.LineShape116.X1 = 4
        Me.LineShape116.X2 = 754
        Me.LineShape116.Y1 = 118
        Me.LineShape116.Y2 = 118
        '
        'LineShape115
        '
        Me.LineShape115.Name = "LineShape115"
        Me.LineShape115.X1 = 4
        Me.LineShape115.X2 = 754
        Me.LineShape115.Y1 = 129
        Me.LineShape115.Y2 = 129
        '
        'LineShape114
        '
        Me.LineShape114.Name = "LineShape114"
        Me.LineShape114.X1 = 4
        Me.LineShape114.X2 = 754
        Me.LineShape114.Y1 = 141
        Me.LineShape114.Y2 = 141
        '
        'LineShape113
        '
        Me.LineShape113.Name = "LineShape113"
        Me.LineShape113.X1 = 4
        Me.LineShape113.X2 = 754
        Me.LineShape113.Y1 = 152
        Me.LineShape113.Y2 = 152
        '
        'LineShape112
        '
        Me.LineShape112.Name = "LineShape112"
        Me.LineShape112.X1 = 4
        Me.LineShape112.X2 = 754
        Me.LineShape112.Y1 = 164
        Me.LineShape112.Y2 = 164
        '
        'Button建告1460戻る
        '
        Me.Button建告1460戻る.Location = New System.Drawing.Point(3, 210)
        Me.Button建告1460戻る.Name = "Button建告1460戻る"
        Me.Button建告1460戻る.Size = New System.Drawing.Size(84, 23)
        Me.Button建告1460戻る.TabIndex = 1
        Me.Button建告1460戻る.Text = "建告1460戻る"
        Me.Button建告1460戻る.UseVisualStyleBackColor = True
        '
        'SankozuSansyo
        '
        Me.ClientSize = New System.Drawing.Size(834, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel制震金具表)
        Me.Controls.Add(Me.Panel設定ボタン)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.GroupFreeTextY)
        Me.Controls.Add(Me.Button戻る)
        Me.Controls.Add(Me.GroupFreeTextX)
        Me.Controls.Add(Me.Button設定)
        Me.Controls.Add(Me.Group重心剛心)
        Me.Controls.Add(Me.Group直下率)
        Me.Controls.Add(Me.Group隅部両方向)
        Me.Controls.Add(Me.Group隅部片方向)
        Me.Controls.Add(Me.Panel隅部判定表)
        Me.Controls.Add(Me.Label隅部注意書)
        Me.Controls.Add(Me.Group階数)
        Me.Controls.Add(Me.Group水平構面仕様)
        Me.Controls.Add(Me.Group軒上外壁説明)
        Me.Controls.Add(Me.Panel建告1460)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SankozuSansyo"
        Me.ShowIcon = False
        ' ShowInTaskbar keeps its default: Load turns it on in modes 100, 230, 240 and 241, and
        ' Mono, changing it on the loading form, leaves a second window behind that outlives Close.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SankozuSansyo"
        CType(Me.DataGridViewFreeY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewFreeX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Group建告1460.ResumeLayout(False)
        Me.Group建告1460.PerformLayout()
        Me.Panel建告1460.ResumeLayout(False)
        Me.Panel建告1460.PerformLayout()
        Me.Group軒上外壁説明R.ResumeLayout(False)
        Me.Group軒上外壁説明R.PerformLayout()
        Me.Group軒上外壁説明2.ResumeLayout(False)
        Me.Group軒上外壁説明2.PerformLayout()
        Me.Group軒上外壁説明3.ResumeLayout(False)
        Me.Group軒上外壁説明3.PerformLayout()
        Me.Group軒上外壁説明.ResumeLayout(False)
        Me.Group軒上外壁説明.PerformLayout()
        Me.Group水平構面仕様.ResumeLayout(False)
        Me.Group水平構面仕様.PerformLayout()
        Me.Group階数.ResumeLayout(False)
        Me.Group階数.PerformLayout()
        Me.Panel隅部判定表.ResumeLayout(False)
        Me.Panel隅部判定表.PerformLayout()
        Me.Group隅部片方向.ResumeLayout(False)
        Me.Group隅部片方向.PerformLayout()
        Me.Group隅部両方向.ResumeLayout(False)
        Me.Group隅部両方向.PerformLayout()
        Me.Group直下率.ResumeLayout(False)
        Me.Group直下率.PerformLayout()
        Me.Group重心剛心.ResumeLayout(False)
        Me.Group重心剛心.PerformLayout()
        Me.GroupFreeTextX.ResumeLayout(False)
        Me.GroupFreeTextX.PerformLayout()
        Me.GroupFreeTextY.ResumeLayout(False)
        Me.GroupFreeTextY.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel設定ボタン.ResumeLayout(False)
        Me.Panel設定ボタン.PerformLayout()
        Me.Panel制震金具表.ResumeLayout(False)
        Me.Panel制震金具表.PerformLayout()
        Me.GroupBox54.ResumeLayout(False)
        Me.GroupBox54.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.GroupBox53.ResumeLayout(False)
        Me.GroupBox53.PerformLayout()
        Me.GroupBox52.ResumeLayout(False)
        Me.GroupBox52.PerformLayout()
        Me.GroupBox49.ResumeLayout(False)
        Me.GroupBox49.PerformLayout()
        Me.GroupBox51.ResumeLayout(False)
        Me.GroupBox51.PerformLayout()
        Me.GroupBox50.ResumeLayout(False)
        Me.GroupBox50.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.GroupBox47.ResumeLayout(False)
        Me.GroupBox47.PerformLayout()
        Me.GroupBox48.ResumeLayout(False)
        Me.GroupBox48.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox41.ResumeLayout(False)
        Me.GroupBox41.PerformLayout()
        Me.GroupBox36.ResumeLayout(False)
        Me.GroupBox36.PerformLayout()
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox35.PerformLayout()
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.GroupBox42.ResumeLayout(False)
        Me.GroupBox42.PerformLayout()
        Me.GroupBox43.ResumeLayout(False)
        Me.GroupBox43.PerformLayout()
        Me.GroupBox44.ResumeLayout(False)
        Me.GroupBox44.PerformLayout()
        Me.GroupBox45.ResumeLayout(False)
        Me.GroupBox45.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
