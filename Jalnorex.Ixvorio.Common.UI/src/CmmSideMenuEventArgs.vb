''' <summary>
''' CmmSideメニューのイベント引数クラスです。
''' </summary>
<Framework.Library.Attribute.ClassVersionAttribute("10.3.0")> _
Public Class CmmSideMenuEventArgs
    Inherits EventArgs


    ''' <summary>
    ''' 画面遷移後の画面のタイプを指す列挙体です
    ''' </summary>
    Public Enum AfterPageEnum
        Home            'HOME画面
        Browser         'HOME配下のブラウサービス等のWebサイト。　xhtmlファイルが出力する。
    End Enum

    ''' <summary>
    ''' Until assigned this holds Home, the zero-valued member, so an event raised without setting
    ''' PageShurui reports Home.
    ''' </summary>
    Private _PageShurui As AfterPageEnum
    Private _IsShowMenuContext As Boolean
    ''' <summary>
    ''' Defaults to HirobaZeimuRoumuDB, not None, because that is the zero-valued member; set it
    ''' explicitly if handlers read it while IsShowMenuContext is False.
    ''' </summary>
    Private _ShowMenuContextShurui As CmmSideMenuEnum.ContextMenuShurui
    ''' <summary>
    ''' Starts at whichever siteShuruiEnum member has the value zero until assigned.
    ''' </summary>
    Private _SiteShurui As Framework.UI.DorveraUtil.siteShuruiEnum
    Private _IsEntryOnly As Boolean
    ''' <summary>
    ''' Both URL info strings start as Nothing until assigned, so code that reads them must handle
    ''' Nothing.
    ''' </summary>
    Private _UrlInfoCategory As String
    Private _UrlInfoItem As String
    ''' <summary>
    ''' Stays Nothing unless the code raising the event assigns the button that was clicked.
    ''' </summary>
    Private _ClickButton As Framework.UI.JalnorexButton

    ''' <summary>
    ''' 遷移先画面のタイプを設定します。
    ''' </summary>
    Public Property PageShurui() As AfterPageEnum
        Get
            Return _PageShurui
        End Get
        Set(ByVal value As AfterPageEnum)
            _PageShurui = value
        End Set
    End Property


    ''' <summary>
    ''' Like every property here, the setter stores the value without checks, so whoever raises the
    ''' event must keep IsShowMenuContext and ShowMenuContextShurui consistent.
    ''' </summary>
    Public Property IsShowMenuContext() As Boolean
        Get
            Return _IsShowMenuContext
        End Get
        Set(ByVal value As Boolean)
            _IsShowMenuContext = value
        End Set
    End Property

    Public Property ShowMenuContextShurui() As CmmSideMenuEnum.ContextMenuShurui
        Get
            Return _ShowMenuContextShurui
        End Get
        Set(ByVal value As CmmSideMenuEnum.ContextMenuShurui)
            _ShowMenuContextShurui = value
        End Set
    End Property

    Public Property SiteShurui() As Framework.UI.DorveraUtil.siteShuruiEnum
        Get
            Return _SiteShurui
        End Get
        Set(ByVal value As Framework.UI.DorveraUtil.siteShuruiEnum)
            _SiteShurui = value
        End Set
    End Property

    Public Property IsEntryOnly() As Boolean
        Get
            Return _IsEntryOnly
        End Get
        Set(ByVal value As Boolean)
            _IsEntryOnly = value
        End Set

    End Property

    Public Property UrlInfoCategory() As String
        Get
            Return _UrlInfoCategory
        End Get
        Set(ByVal value As String)
            _UrlInfoCategory = value
        End Set
    End Property

    Public Property UrlInfoItem() As String
        Get
            Return _UrlInfoItem
        End Get
        Set(ByVal value As String)
            _UrlInfoItem = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored reference itself, so handlers get the same button instance that the
    ''' raiser assigned.
    ''' </summary>
    Public Property ClickButton() As Framework.UI.JalnorexButton
        Get
            Return _ClickButton
        End Get
        Set(ByVal value As Framework.UI.JalnorexButton)
            _ClickButton = value
        End Set
    End Property

End Class
