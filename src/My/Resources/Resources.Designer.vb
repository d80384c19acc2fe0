Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(Global.StructuralCalc.Messages.nmd(), GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group1Image1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nmc(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group1Image2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nmb(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group2Image1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nma(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group2Image2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlz(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group3Image1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nly(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Group3Image2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlx(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property keisan01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlw(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property keisan02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlv(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property GroupRImage1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlu(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property GroupRImage3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlt(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Njiku1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nls(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Njiku2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlr(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Settei1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlq(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Settei2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlp(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Xjiku1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlo(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Xjiku2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nln(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Yjiku1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nlm(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Yjiku2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StructuralCalc.Messages.nll(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Messages.ihk と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property prn_ihk() As String
            Get
                Return Global.StructuralCalc.Messages.ihk()
            End Get
        End Property

        '''<summary>
        '''  mesgbox1 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesgbox1() As String
            Get
                Return ResourceManager.GetString("mesgbox1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG2 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG2() As String
            Get
                Return ResourceManager.GetString("MSG2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.hnq と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo033_接合なし() As String
            Get
                Return Global.StructuralCalc.Messages.hnq()
            End Get
        End Property

        '''<summary>
        '''  Messages.idb と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property prn_idb() As String
            Get
                Return Global.StructuralCalc.Messages.idb()
            End Get
        End Property

        '''<summary>
        '''  フォント名を返します。
        '''</summary>
        Friend ReadOnly Property SousaIcoFont() As String
            Get
                Return Global.System.Drawing.FontFamily.GenericSansSerif.Name
            End Get
        End Property

        '''<summary>
        '''  Messages.imu と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property K178_対象外() As String
            Get
                Return Global.StructuralCalc.Messages.imu()
            End Get
        End Property

        '''<summary>
        '''  Setugo399 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo399() As String
            Get
                Return ResourceManager.GetString("Setugo399", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.ieo と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property prn_ieo() As String
            Get
                Return Global.StructuralCalc.Messages.ieo()
            End Get
        End Property

        '''<summary>
        '''  mesg_T に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_T() As String
            Get
                Return ResourceManager.GetString("mesg_T", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_ks に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_ks() As String
            Get
                Return ResourceManager.GetString("mesg_ks", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_lc に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_lc() As String
            Get
                Return ResourceManager.GetString("mesg_lc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Setugo274 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo274() As String
            Get
                Return ResourceManager.GetString("Setugo274", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.isr と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo279() As String
            Get
                Return Global.StructuralCalc.Messages.isr()
            End Get
        End Property

        '''<summary>
        '''  Setugo275 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo275() As String
            Get
                Return ResourceManager.GetString("Setugo275", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Setugo276 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo276() As String
            Get
                Return ResourceManager.GetString("Setugo276", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.hno と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo040_片持() As String
            Get
                Return Global.StructuralCalc.Messages.hno()
            End Get
        End Property

        '''<summary>
        '''  Setugo599 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo599() As String
            Get
                Return ResourceManager.GetString("Setugo599", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.hnl と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo102_指定無し() As String
            Get
                Return Global.StructuralCalc.Messages.hnl()
            End Get
        End Property

        '''<summary>
        '''  Setugo601 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo601() As String
            Get
                Return ResourceManager.GetString("Setugo601", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.ª と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo31_北東() As String
            Get
                Return Global.StructuralCalc.Messages.ª()
            End Get
        End Property

        '''<summary>
        '''  Setugo602 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo602() As String
            Get
                Return ResourceManager.GetString("Setugo602", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.hng と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property Setugo32_北西() As String
            Get
                Return Global.StructuralCalc.Messages.hng()
            End Get
        End Property

        '''<summary>
        '''  Setugo603 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo603() As String
            Get
                Return ResourceManager.GetString("Setugo603", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Messages.isd と同じ値を返します。
        '''</summary>
        Friend ReadOnly Property KanaNasi() As String
            Get
                Return Global.StructuralCalc.Messages.isd()
            End Get
        End Property

        '''<summary>
        '''  Setugo014_なし に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo014_なし() As String
            Get
                Return ResourceManager.GetString("Setugo014_なし", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  フォント名を返します。
        '''</summary>
        Friend ReadOnly Property InsatuKanji1() As String
            Get
                Return Global.System.Drawing.FontFamily.GenericSansSerif.Name
            End Get
        End Property

        '''<summary>
        '''  MSG211 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG211() As String
            Get
                Return ResourceManager.GetString("MSG211", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG212 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG212() As String
            Get
                Return ResourceManager.GetString("MSG212", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG213 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG213() As String
            Get
                Return ResourceManager.GetString("MSG213", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG214 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG214() As String
            Get
                Return ResourceManager.GetString("MSG214", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG215 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG215() As String
            Get
                Return ResourceManager.GetString("MSG215", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG216 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG216() As String
            Get
                Return ResourceManager.GetString("MSG216", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  MSG217 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property MSG217() As String
            Get
                Return ResourceManager.GetString("MSG217", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_ydataYN に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_ydataYN() As String
            Get
                Return ResourceManager.GetString("mesg_ydataYN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_i に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_i() As String
            Get
                Return ResourceManager.GetString("mesg_i", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_ih に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_ih() As String
            Get
                Return ResourceManager.GetString("mesg_ih", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  mesg_hs に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property mesg_hs() As String
            Get
                Return ResourceManager.GetString("mesg_hs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  フォント名を返します。
        '''</summary>
        Friend ReadOnly Property Tanjun() As String
            Get
                Return Global.System.Drawing.FontFamily.GenericSansSerif.Name
            End Get
        End Property

        '''<summary>
        '''  Setugo272 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo272() As String
            Get
                Return ResourceManager.GetString("Setugo272", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Setugo273 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo273() As String
            Get
                Return ResourceManager.GetString("Setugo273", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Setugo277 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo277() As String
            Get
                Return ResourceManager.GetString("Setugo277", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Setugo278 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property Setugo278() As String
            Get
                Return ResourceManager.GetString("Setugo278", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  W101_選択 に類似しているローカライズされた文字列を検索します。
        '''</summary>
        Friend ReadOnly Property W101_選択() As String
            Get
                Return ResourceManager.GetString("W101_選択", resourceCulture)
            End Get
        End Property

        Friend Class WA2

            '''<summary>
            '''  WA2.CWZ に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property CWZ() As String
                Get
                    Return ResourceManager.GetString("WA2.CWZ", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA2.KSM に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property KSM() As String
                Get
                    Return ResourceManager.GetString("WA2.KSM", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA2.KSI に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property KSI() As String
                Get
                    Return ResourceManager.GetString("WA2.KSI", resourceCulture)
                End Get
            End Property
        End Class

        Friend Class WA5

            '''<summary>
            '''  Messages.Msg016 と同じ値を返します。
            '''</summary>
            Friend Shared ReadOnly Property MAM() As String
                Get
                    Return Global.StructuralCalc.Messages.Msg016()
                End Get
            End Property

            '''<summary>
            '''  WA5.LAF に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property LAF() As String
                Get
                    Return ResourceManager.GetString("WA5.LAF", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAT に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAT() As String
                Get
                    Return ResourceManager.GetString("WA5.MAT", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAL に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAL() As String
                Get
                    Return ResourceManager.GetString("WA5.MAL", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAN に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAN() As String
                Get
                    Return ResourceManager.GetString("WA5.MAN", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAO に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAO() As String
                Get
                    Return ResourceManager.GetString("WA5.MAO", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAP に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAP() As String
                Get
                    Return ResourceManager.GetString("WA5.MAP", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAQ に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAQ() As String
                Get
                    Return ResourceManager.GetString("WA5.MAQ", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAR に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAR() As String
                Get
                    Return ResourceManager.GetString("WA5.MAR", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAS に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAS() As String
                Get
                    Return ResourceManager.GetString("WA5.MAS", resourceCulture)
                End Get
            End Property

            '''<summary>
            '''  WA5.MAU に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAU() As String
                Get
                    Return ResourceManager.GetString("WA5.MAU", resourceCulture)
                End Get
            End Property
        End Class

        Friend Class WAx3

            '''<summary>
            '''  WAx3.MAK に類似しているローカライズされた文字列を検索します。
            '''</summary>
            Friend Shared ReadOnly Property MAK() As String
                Get
                    Return ResourceManager.GetString("WAx3.MAK", resourceCulture)
                End Get
            End Property
        End Class
    End Module
End Namespace
