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
    End Module
End Namespace
