'''<summary>
'''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class Resources

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Jalnorex.Ixvorio.Common.UI.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  すべてのリソース検索について、現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property e_PAP_業務処理ボタン_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("e-PAP_業務処理ボタン_1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property e_PAP_業務処理ボタン_2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("e-PAP_業務処理ボタン_2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property gray_258() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("gray_258", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property gray_295() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("gray_295", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_05() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_05", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_05() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_05", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_gr_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_gr_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_05() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_05", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property houjin_on_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("houjin_on_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_gr_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_gr_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_gr_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_gr_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_on_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_on_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property K_top_on_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("K_top_on_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property Kigyo_99() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Kigyo_99", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property Kigyo_on_99() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Kigyo_on_99", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_gr_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_gr_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_01_Keiri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_01_Keiri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_01_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_01_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_15_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_15_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property kojin_on_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("kojin_on_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_03_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_03_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_03_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_03_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_gr_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_gr_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_03_PAP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_03_PAP", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_31() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_31", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property shiharai_on_32() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("shiharai_on_32", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_hiroba() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_hiroba", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_hiroba_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_hiroba_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_hiroba_select1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_hiroba_select1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_hiroba_select2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_hiroba_select2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_link() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_link", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_link_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_link_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_link_select1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_link_select1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_link_select2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_link_select2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_pap() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_pap", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_pap_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_pap_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_pap_select1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_pap_select1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_pap_select2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_pap_select2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_tsudoi() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_tsudoi", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_tsudoi_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_tsudoi_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_tsudoi_select1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_tsudoi_select1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_tsudoi_select2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_tsudoi_select2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_yuri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_yuri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_yuri_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_yuri_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_yuri_select1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_yuri_select1", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn_yuri_select2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn_yuri_select2", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_hiroba() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_hiroba", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_hiroba_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_hiroba_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_link() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_link", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_link_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_link_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_pap() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_pap", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_pap_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_pap_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_tsudoi() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_tsudoi", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_tsudoi_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_tsudoi_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_yuri() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_yuri", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_btn2_yuri_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_btn2_yuri_on", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_stripe_1016_119() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_stripe_1016_119", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_stripe_30_640() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_stripe_30_640", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property sm_stripe_93_696() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("sm_stripe_93_696", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_28", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_gr_28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_gr_28", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_01() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_01", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_02() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_02", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_03() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_03", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_04() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_04", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_11() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_11", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_12() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_12", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_13() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_13", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_14() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_14", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_15() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_15", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_21() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_21", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_22() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_22", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_23() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_23", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_24() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_24", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_25() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_25", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_26() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_26", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_27() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_27", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
    '''</summary>
    Friend Shared ReadOnly Property top_on_28() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("top_on_28", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
