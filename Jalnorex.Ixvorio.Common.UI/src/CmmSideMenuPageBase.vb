' Base control for side menu pages. It reads and writes the user context of the hosting FormBase,
' holds the side menu data, and shows or hides the header panel and the home button. Page changes
' and category switches are reported through the PageChange and CategoryChange events. These are
' raised either by the home button handler or relayed through OnPageChange and OnCategoryChange.
' SideMenuInfoData must be assigned before the home button is pressed.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data

<Framework.Library.Attribute.ClassVersionAttribute("13.0.0")> _
Public Class CmmSideMenuPageBase

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' ページが遷移した際に発生します。
    ''' </summary>
    Public Event PageChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs)

    ''' <summary>
    ''' カテゴリが切り替わった際に発生します。
    ''' </summary>
    Public Event CategoryChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs)
#End Region

#Region "プロパティ"

#Region "ParentFormBaseプロパティ"
    Protected ReadOnly Property ParentFormBase() As FormBase
        Get
            ' Returns Nothing while the control has no parent form. A parent form that is not a
            ' FormBase makes CType throw InvalidCastException.
            If Me.ParentForm IsNot Nothing Then
                Return CType(Me.ParentForm, FormBase)
            End If
            Return Nothing
        End Get
    End Property
#End Region

#Region "UserContextプロパティ"
    Protected Property UserContext() As UserContextData
        Get
            If ParentFormBase IsNot Nothing Then
                Return ParentFormBase.UserContext
            End If
            Return Nothing
        End Get
        Set(ByVal value As UserContextData)
            ' Without a parent form the assignment is silently dropped, and a later Get returns
            ' Nothing.
            If ParentFormBase IsNot Nothing Then
                ParentFormBase.UserContext = value
            End If
        End Set
    End Property
#End Region

#Region "SideMenuInfo情報"
    Private m_sideMenuInfoData As CmmSideMenuInfoData
    ''' <summary>
    ''' サイドメニュー情報
    ''' </summary>
    Public Property SideMenuInfoData() As CmmSideMenuInfoData
        Get
            Return m_sideMenuInfoData
        End Get
        Set(ByVal value As CmmSideMenuInfoData)
            m_sideMenuInfoData = value
        End Set
    End Property
#End Region

#Region "ヘッダ情報の表示、非表示"
    ''' <summary>
    ''' ヘッダ情報の表示、非表示
    ''' </summary>
    Public Property HeaderVisible() As Boolean
        Get
            Return Me.pnlTop.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.pnlTop.Visible = value
        End Set
    End Property
#End Region

#Region "ホームへボタンの表示、非表示"
    ''' <summary>
    ''' ホームへボタンの表示、非表示
    ''' </summary>
    Public Property HomePageViewButtonVisible() As Boolean
        Get
            Return Me.btnHomeView.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.btnHomeView.Visible = value
        End Set
    End Property
#End Region

#End Region

#Region "メソッド"

#Region "privateメソッド"

#Region "ホームへボタン押下処理"
    Private Sub btnTopView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHomeView.Click
        Try
            ' Only row 0 is edited. If SideMenuInfoData is unset or the table is empty, this
            ' throws, and the Catch shows an error instead of raising PageChange.
            Dim sideInfoData As CmmSideMenuInfoData.M_CmmSideMenuInfoRow = Me.m_sideMenuInfoData.M_CmmSideMenuInfo(0)
            ' The row is changed in place, so PageChange handlers that read SideMenuInfoData see
            ' both names as DBNull.
            sideInfoData.NContentsName = DBNull.Value
            sideInfoData.NSubContentsName = DBNull.Value

            Dim args As New CmmSideMenuEventArgs
            args.PageShurui = CmmSideMenuEventArgs.AfterPageEnum.Home

            RaiseEvent PageChange(Me, args)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("ホームへボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
#End Region

#End Region

#Region "protectedメソッド"

#Region "ページ遷移"
    ''' <summary>
    ''' ページ遷移
    ''' </summary>
    Protected Friend Sub OnPageChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs)
        ' Lets derived pages and code in the same assembly raise PageChange, passing the original
        ' sender through unchanged rather than this control.
        RaiseEvent PageChange(sender, e)
    End Sub
#End Region

#Region "カテゴリ切り替え"
    ''' <summary>
    ''' カテゴリ切り替え
    ''' </summary>
    Protected Friend Sub OnCategoryChange(ByVal sender As Object, ByVal e As CmmSideMenuEventArgs)
        RaiseEvent CategoryChange(sender, e)
    End Sub
#End Region

#End Region

#End Region

End Class
